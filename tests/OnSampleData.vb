Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens the main window on the sample data that the build copies beside the program, as the
''' program does behind its licence check, and closes the forms after each test.
''' </summary>
Public MustInherit Class OnSampleData
    Implements IDisposable

    Protected Const WM_KEYDOWN As Integer = &H100
    Protected Const WM_CHAR As Integer = &H102

    Protected ReadOnly Main As Form1

    Protected Sub New()
        BasePath = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(IO.Path.DirectorySeparatorChar)
        Main = Global.KwtLegislations.My.MyProject.Forms.Form1
        Main.Show()
    End Sub

    ''' <summary>
    ''' Selects the law at this place in the newest version's list and opens it, as Open does.
    ''' </summary>
    Protected Function OpenLaw(index As Integer) As Form2
        Main.lstLegislations.SelectedIndex = index
        Main.btnOpen.PerformClick()
        Return Global.KwtLegislations.My.MyProject.Forms.Form2
    End Function

    ''' <summary>
    ''' Hands a key message to a control as the keyboard does; True when it was handled.
    ''' </summary>
    Protected Shared Function SendKey(target As Control, msg As Integer, key As Integer) As Boolean
        Dim args As Object() = {Message.Create(target.Handle, msg, New IntPtr(key), IntPtr.Zero)}
        Return CBool(GetType(Control).GetMethod("ProcessKeyMessage", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, args))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Global.KwtLegislations.My.MyProject.Forms.Form2 = Nothing
        Global.KwtLegislations.My.MyProject.Forms.Form1 = Nothing
    End Sub

End Class
