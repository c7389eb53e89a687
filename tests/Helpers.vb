Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Base of the tests that go through the launcher's folder, Application.StartupPath (under dotnet
''' test the test host's folder): what a test puts there is removed after it.
''' </summary>
Public MustInherit Class HostFiles
    Implements IDisposable

    Protected ReadOnly Host As String = Application.StartupPath
    Private ReadOnly Made As New List(Of String)

    ''' <summary>Writes a file under Host (the folders are made too) and gives its full path.</summary>
    Protected Function Put(ByVal RelativePath As String, Optional ByVal Text As String = "") As String
        Dim szPath As String = Path.Combine(Host, RelativePath)
        Dim szTop As String = Path.Combine(Host, RelativePath.Split("/"c)(0))
        If Not Made.Contains(szTop) Then Made.Add(szTop)
        Directory.CreateDirectory(Path.GetDirectoryName(szPath))
        File.WriteAllText(szPath, Text)
        Return szPath
    End Function

    ''' <summary>Copies a file that the build puts beside the tests into Host.</summary>
    Protected Sub PutBuilt(ByVal FileName As String)
        Later(FileName)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, FileName), Path.Combine(Host, FileName), True)
    End Sub

    ''' <summary>Removes a file or folder under Host after the test, whoever made it.</summary>
    Protected Sub Later(ByVal RelativePath As String)
        Made.Add(Path.Combine(Host, RelativePath))
    End Sub

    ''' <summary>Opens the English language file as Sub Main does.</summary>
    Protected Sub OpenLanguage()
        PutBuilt("langfile0409.resx")
        szLangid = "0409"
        InitLibraryA()
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        KillLibraryA()
        ll_HandleA = 0
        For Each szPath As String In Made
            If Directory.Exists(szPath) Then Directory.Delete(szPath, True)
            If File.Exists(szPath) Then File.Delete(szPath)
        Next
    End Sub

    ''' <summary>A catalog with one Program for each {name, path, full path}.</summary>
    Protected Shared Function Catalog(ByVal ParamArray Programs()() As String) As String
        Return "<?xml version=""1.0"" encoding=""utf-8""?><Programs>" & String.Concat(Programs.Select(Function(p) String.Format( _
            "<Program Name=""{0}""><ProgramPath>{1}</ProgramPath><AutoLaunch>0</AutoLaunch><ProgramFullPath>{2}</ProgramFullPath></Program>", p))) & "</Programs>"
    End Function

    ''' <summary>
    ''' Under Mono, Application.Exit outside a loop of its own leaves a quit that would end the next
    ''' dialog of the thread at once; this loop takes it, or ends by itself when there is none.
    ''' </summary>
    Protected Shared Sub TakeQuit()
        Using Ticker As New Timer With {.Interval = 200}
            AddHandler Ticker.Tick, Sub() Application.ExitThread()
            Ticker.Start()
            Application.Run()
        End Using
    End Sub

    ''' <summary>Runs the message loop until the condition holds, at most ten seconds.</summary>
    Protected Shared Sub WaitFor(ByVal Condition As Func(Of Boolean))
        Dim dtEnd As Date = Now.AddSeconds(10)
        While Not Condition() AndAlso Now < dtEnd
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Assert.True(Condition())
    End Sub
End Class

''' <summary>
''' Answers each window that the code under test opens modally, so that none is left waiting. A
''' message box is recorded by its text, any other window by its type's name; the button named next
''' in the answers is clicked (OK when none is left), and a window without such a button is closed.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Seen As New List(Of String)
    Public ReadOnly Windows As New List(Of Form)
    Private ReadOnly Answers As Queue(Of String)
    Private WithEvents Ticker As New Timer With {.Interval = 100}

    Public Sub New(ByVal ParamArray Answers() As String)
        Me.Answers = New Queue(Of String)(Answers)
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If frm.Visible AndAlso frm.Modal Then
                Dim fText As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Seen.Add(If(fText Is Nothing, frm.GetType().Name, CStr(fText.GetValue(frm))))
                Windows.Add(frm)
                Dim szAnswer As String = If(Answers.Count > 0, Answers.Dequeue(), "OK")
                Dim cmd As Button = Buttons(frm).FirstOrDefault(Function(b) b.Text = szAnswer)
                If cmd Is Nothing Then frm.Close() Else cmd.PerformClick()
                Exit For
            End If
        Next
    End Sub

    Private Shared Function Buttons(ByVal Parent As Control) As IEnumerable(Of Button)
        Return Parent.Controls.OfType(Of Button).Concat(Parent.Controls.Cast(Of Control).SelectMany(Function(c) Buttons(c)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Dispose()
    End Sub
End Class
