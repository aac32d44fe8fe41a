' Stand-in for AutoCAD: Autodesk.AutoCAD.Runtime and Autodesk.AutoCAD.Internal, as the add-in uses them.

Namespace Autodesk.AutoCAD.Runtime

    ''' <summary>The class of an add-in that the host creates and initializes when it loads the assembly.</summary>
    Public Interface IExtensionApplication
        Sub Initialize()
        Sub Terminate()
    End Interface

    <Flags()> Public Enum CommandFlags
        Modal = 0
        Transparent = 1
        UsePickSet = 2
        Redraw = 4
        Session = &H200000
    End Enum

    ''' <summary>Marks a method of a loaded assembly as a command; the host registers it under GlobalName.</summary>
    <AttributeUsage(AttributeTargets.Method, AllowMultiple:=True)>
    Public Class CommandMethodAttribute
        Inherits Attribute
        Public ReadOnly GlobalName As String
        Public ReadOnly Flags As CommandFlags

        Public Sub New(ByVal globalName As String)
            Me.New(globalName, CommandFlags.Modal)
        End Sub

        Public Sub New(ByVal globalName As String, ByVal flags As CommandFlags)
            Me.GlobalName = globalName
            Me.Flags = flags
        End Sub
    End Class

    Public Delegate Sub CommandCallback()

    ''' <summary>The status-bar progress meter; the add-in only sets its limit.</summary>
    Public Class ProgressMeter
        Private Limit As Integer

        Public Sub SetLimit(ByVal max As Integer)
            Limit = max
        End Sub
    End Class

End Namespace

Namespace Autodesk.AutoCAD.Internal

    Public Class Utils
        ''' <summary>Registers a command at run time under its global and its local name.</summary>
        Public Shared Sub AddCommand(ByVal cmdGroupName As String, ByVal cmdGlobalName As String, ByVal cmdLocalName As String,
                                     ByVal cmdFlags As Autodesk.AutoCAD.Runtime.CommandFlags, ByVal func As Autodesk.AutoCAD.Runtime.CommandCallback)
            AcadStandIn.Host.Commands(cmdGlobalName) = AddressOf func.Invoke
            AcadStandIn.Host.Commands(cmdLocalName) = AddressOf func.Invoke
        End Sub
    End Class

End Namespace
