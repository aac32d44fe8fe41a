''' <summary>
''' One local message. One line of text: "flag|work name|text".
''' </summary>
Public Class MessageClass
    Public Enum MsgFlags
        ''' <summary>Asks who is online (@LIST)</summary>
        Online
        Message
        ''' <summary>The answer to Online: empty text, the answerer's work name</summary>
        OnlineBack
    End Enum
    Public Text As String
    Public Flag As MsgFlags
    Public WorkName As String
    Public Sub New(ByVal Text As String, ByVal Flag As MsgFlags, ByVal WorkName As String)
        Me.Text = Text
        Me.Flag = Flag
        Me.WorkName = WorkName
    End Sub
    ''' <summary>
    ''' A "|" in the work name becomes a space; the text is the last field and may hold "|".
    ''' </summary>
    Public Function CovertToString() As String
        Return Flag.ToString() & "|" & Replace(WorkName & "", "|", " ") & "|" & Text
    End Function
    ''' <summary>
    ''' Restores a message from a line of text; a line not in the format returns Nothing.
    ''' </summary>
    Public Shared Function FromString(ByVal Line As String) As MessageClass
        Dim Fields() As String = Line.Split(New Char() {"|"c}, 3)
        If Fields.Length < 3 OrElse Not [Enum].IsDefined(GetType(MsgFlags), Fields(0)) Then Return Nothing
        Return New MessageClass(Fields(2), [Enum].Parse(GetType(MsgFlags), Fields(0)), Fields(1))
    End Function
End Class
