Imports System.Reflection

''' <summary>
''' Drives the real Main window as its user does: fills controls, selects the tab that holds a
''' button, clicks it, and answers the message boxes, input boxes and file dialogs that it opens.
''' </summary>
Public Class Ui
    Implements IDisposable

    Public Shared ReadOnly SeedTenant As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "tenant.xml")
    Public Const Admin As String = "admin@contoso.onmicrosoft.com"
    Public Const AdminPassword As String = "Adm1n!Pass"

    Public ReadOnly Form As Office365Manager.Main
    Public ReadOnly Tenant As String
    ''' <summary>The texts of the message boxes shown, in order.</summary>
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly _answers As New Queue(Of String)
    Private ReadOnly _timer As New Timer With {.Interval = 50}
    ''' <summary>The dialog last answered and when: its button press is on its way, so it is not answered twice.</summary>
    Private _pressed As Form
    Private _pressedAt As Date
    Private _failure As String

    ''' <summary>The ini file of saved admin accounts that the program keeps beside itself.</summary>
    Public Shared ReadOnly Property IniFile As String
        Get
            Return IO.Directory.GetFiles(Application.StartupPath, "*.ini").SingleOrDefault()
        End Get
    End Property

    ''' <summary>Starts Main against a fresh copy of the seed tenant, optionally logged in.</summary>
    Public Sub New(Optional ByVal login As Boolean = True, Optional ByVal keepIni As Boolean = False)
        If Not keepIni AndAlso IniFile IsNot Nothing Then IO.File.Delete(IniFile)
        Tenant = IO.Path.Combine(IO.Path.GetTempPath(), "o365-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(SeedTenant, Tenant)
        Environment.SetEnvironmentVariable("O365_TENANT", Tenant)
        AddHandler _timer.Tick, AddressOf Answer
        _timer.Start()
        Form = New Office365Manager.Main()
        Form.Show()
        Application.DoEvents()
        If login Then
            Ctl(Of ComboBox)("cmbUserName").Text = Admin
            Ctl(Of TextBox)("txtPass").Text = AdminPassword
        End If
    End Sub

    Public Function Ctl(Of T As Control)(ByVal name As String) As T
        Return DirectCast(Form.Controls.Find(name, True).Single(), T)
    End Function

    Public Function Text(ByVal name As String) As String
        Return Ctl(Of Control)(name).Text
    End Function

    Public Sub SetText(ByVal name As String, ByVal value As String)
        Ctl(Of Control)(name).Text = value
    End Sub

    Public Sub Check(ByVal name As String, Optional ByVal value As Boolean = True)
        Dim c As Control = Ctl(Of Control)(name)
        If TypeOf c Is RadioButton Then DirectCast(c, RadioButton).Checked = value Else DirectCast(c, CheckBox).Checked = value
    End Sub

    Public Function Items(ByVal name As String) As List(Of String)
        Dim c As Control = Ctl(Of Control)(name)
        Dim list As IEnumerable = If(TypeOf c Is ListBox, DirectCast(c, ListBox).Items, DirectCast(c, ComboBox).Items)
        Return list.Cast(Of Object).Select(Function(o) o.ToString()).ToList()
    End Function

    ''' <summary>Selects the items whose text is given, and no others.</summary>
    Public Sub SelectItems(ByVal name As String, ByVal ParamArray values As String())
        Dim box As ListBox = Ctl(Of ListBox)(name)
        box.ClearSelected()
        For Each v As String In values
            box.SetSelected(box.Items.IndexOf(v), True)
        Next
    End Sub

    ''' <summary>
    ''' Clicks a button (or a menu item) with the given answers queued for the dialogs it opens:
    ''' a button's text for a message box ("OK", "Yes", "No", "Cancel"), the text for an input box,
    ''' a path for a file dialog ("Cancel" cancels the last two). Returns the messages shown.
    ''' </summary>
    Public Function Click(ByVal name As String, ByVal ParamArray answers As String()) As List(Of String)
        Return Answering(Sub()
                             Dim found As Control() = Form.Controls.Find(name, True)
                             If found.Length = 0 Then
                                 Dim item As ToolStripItem = Ctl(Of MenuStrip)("MenuStrip1").Items.Cast(Of ToolStripMenuItem) _
                                     .SelectMany(Function(m) m.DropDownItems.Cast(Of ToolStripItem)).Single(Function(m) m.Name = name)
                                 item.PerformClick()
                             Else
                                 ShowTabsOf(found(0))
                                 Assert.True(found(0).Enabled, name & " is disabled")
                                 DirectCast(found(0), Button).PerformClick()
                             End If
                         End Sub, answers)
    End Function

    ''' <summary>Runs an action with the given answers queued for the dialogs it opens.</summary>
    Public Function Answering(ByVal action As Action, ByVal ParamArray answers As String()) As List(Of String)
        Messages.Clear()
        _answers.Clear()
        _failure = Nothing
        For Each a As String In answers
            _answers.Enqueue(a)
        Next
        action()
        Application.DoEvents()
        Assert.True(_failure Is Nothing, _failure)
        Assert.True(_answers.Count = 0, "Unused answers: " & String.Join(", ", _answers))
        Return New List(Of String)(Messages)
    End Function

    ''' <summary>Changes the tenant file as another administrator would.</summary>
    Public Sub EditTenant(ByVal edit As Action(Of XDocument))
        Dim doc As XDocument = XDocument.Load(Tenant)
        edit(doc)
        doc.Save(Tenant)
    End Sub

    ''' <summary>The tenant's record of the given kind whose element of the given name has the given value.</summary>
    Public Function Record(ByVal kind As String, ByVal name As String, ByVal value As String) As XElement
        Return XDocument.Load(Tenant).Root.Elements(kind).SingleOrDefault(Function(r) String.Equals(CStr(r.Element(name)), value, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>The open window of the given name, e.g. debug, Help or GridWindow.</summary>
    Public Shared Function Window(ByVal name As String) As Form
        Return Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Name = name)
    End Function

    Private Shared Sub ShowTabsOf(ByVal c As Control)
        While c IsNot Nothing
            If TypeOf c Is TabPage Then DirectCast(c.Parent, TabControl).SelectedTab = DirectCast(c, TabPage)
            c = c.Parent
        End While
    End Sub

    ''' <summary>Answers the topmost open dialog with the next queued answer, or else with No,
    ''' Cancel or OK, so that no test waits on a dialog.</summary>
    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.GetType().Name = "MessageBoxForm" OrElse x.GetType().Name = "DialogForm" OrElse x.Name = "AboutBox1" OrElse
                                                                              (x.Modal AndAlso x.Controls.OfType(Of TextBox).Count = 1 AndAlso x.Controls.OfType(Of Button).Count = 2))
        If f Is Nothing OrElse (f Is _pressed AndAlso Now < _pressedAt.AddSeconds(1)) Then Exit Sub
        _pressed = f
        _pressedAt = Now
        If f.GetType().Name = "MessageBoxForm" Then
            Dim text As String = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
            Messages.Add(text)
            Dim buttons As List(Of String) = f.Controls.OfType(Of Button).Select(Function(b) b.Text).ToList()
            Press(f, If(_answers.Count > 0, _answers.Dequeue(), {"No", "Cancel", "OK"}.First(AddressOf buttons.Contains)), text)
        ElseIf f.Name = "AboutBox1" Then
            Messages.Add(String.Join(vbLf, AllControls(f).OfType(Of Label).Select(Function(l) l.Text)))
            Press(AllControls(f).OfType(Of Button).Single().Parent, "&OK", f.Text)
        Else
            Dim answer As String = If(_answers.Count > 0, _answers.Dequeue(), "Cancel")
            If answer = "Cancel" Then
                Press(f, "Cancel", f.Text)
            ElseIf f.GetType().Name = "DialogForm" Then
                f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = answer
                Press(f, If(f.Controls.OfType(Of Button).Any(Function(b) b.Text = "Save"), "Save", "Open"), f.Text)
            Else
                f.Controls.OfType(Of TextBox).Single().Text = answer
                Press(f, "OK", f.Text)
            End If
        End If
    End Sub

    Public Shared Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    Private Sub Press(ByVal f As Control, ByVal buttonText As String, ByVal context As String)
        Dim b As Button = f.Controls.OfType(Of Button).FirstOrDefault(Function(x) x.Text = buttonText)
        If b Is Nothing Then
            _failure = "No button '" & buttonText & "' on dialog: " & context
            b = f.Controls.OfType(Of Button).First(Function(x) x.Text = "Cancel" OrElse x.Text = "No" OrElse x.Text = "OK")
        End If
        f.BeginInvoke(New Action(AddressOf b.PerformClick))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
        Form.Dispose()
        Application.DoEvents()
        If IO.File.Exists(Tenant) Then IO.File.Delete(Tenant)
    End Sub
End Class
