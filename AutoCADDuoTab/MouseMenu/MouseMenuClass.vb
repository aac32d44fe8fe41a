' Holds a named list of command entries, each with a command name, icon path and info message.
' MouseMenuClass keeps the entity name and the list. CMDClass entries are filled through the
' constructor, the property setters or CopyFrom.
Imports System.Collections.Generic

Namespace MouseMenu
Public Class MouseMenuClass

    ''' <summary>
    ''' The list is created with the object and never replaced, so both Items properties work on the
    ''' same list.
    ''' </summary>
    Private Items1 As New List(Of CMDClass)
    Private EntityName1 As String
    Public ReadOnly Property Items() As List(Of CMDClass)
        Get
            Return Items1
        End Get
    End Property

    ''' <summary>
    ''' This indexed overload reads or replaces the entry at Index in place, and an index outside 0
    ''' to Count-1 throws from List.
    ''' </summary>
    Public Property Items(ByVal Index As Integer) As CMDClass
        Get
            Return Items1(Index)
        End Get

        Set(ByVal value As CMDClass)
            Items1(Index) = value
        End Set
    End Property

    Public Property EntityName() As String
        Get
            Return EntityName1
        End Get
        Set(ByVal value As String)
            EntityName1 = value
        End Set
    End Property

    Public Sub New(ByVal EntityName As String)
        EntityName1 = EntityName
    End Sub

End Class

Public Class CMDClass
    Private IconPath1 As String
    Private InfoMessage1 As String
    Private CMDName1 As String

    Public Property IconPath() As String
        Get
            Return IconPath1
        End Get
        Set(ByVal value As String)
            IconPath1 = value
        End Set
    End Property

    Public Property InfoMessage() As String
        Get
            Return InfoMessage1
        End Get
        Set(ByVal value As String)
            InfoMessage1 = value
        End Set
    End Property


    Public Property CMDName() As String
        Get
            Return CMDName1
        End Get
        Set(ByVal value As String)
            CMDName1 = value
        End Set
    End Property

    Public Sub New()

    End Sub

    ''' <summary>
    ''' An omitted icon path or info message stays Nothing, so New("X") leaves both unset.
    ''' </summary>
    Public Sub New(ByVal CMDName As String, Optional ByVal IcoPath As String = Nothing, Optional ByVal InfoMsg As String = Nothing)
        CMDName1 = CMDName
        IconPath1 = IcoPath
        InfoMessage1 = InfoMsg
    End Sub

    ''' <summary>
    ''' Copies the three values into this instance, so later reassigning CMD's properties leaves
    ''' this entry unchanged; CMD must not be Nothing.
    ''' </summary>
    Friend Sub CopyFrom(ByVal CMD As CMDClass)
        CMDName = CMD.CMDName
        IconPath = CMD.IconPath
        InfoMessage = CMD.InfoMessage
    End Sub
End Class
End Namespace
