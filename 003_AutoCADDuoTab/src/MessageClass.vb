''' <summary>
''' 一条局域网消息。一行文字："标志|工作名|内容"。
''' </summary>
Public Class MessageClass
    Public Enum MsgFlags
        ''' <summary>查询在线（@LIST）</summary>
        Online
        Message
        ''' <summary>对 Online 的回答，内容为空，工作名为回答者</summary>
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
    ''' 工作名中的"|"换成空格；内容是最后一个字段，可以含"|"。
    ''' </summary>
    Public Function CovertToString() As String
        Return Flag.ToString() & "|" & Replace(WorkName & "", "|", " ") & "|" & Text
    End Function
    ''' <summary>
    ''' 由一行文字还原消息；不合格式的行返回 Nothing。
    ''' </summary>
    Public Shared Function FromString(ByVal Line As String) As MessageClass
        Dim Fields() As String = Line.Split(New Char() {"|"c}, 3)
        If Fields.Length < 3 OrElse Not [Enum].IsDefined(GetType(MsgFlags), Fields(0)) Then Return Nothing
        Return New MessageClass(Fields(2), [Enum].Parse(GetType(MsgFlags), Fields(0)), Fields(1))
    End Function
End Class
