' Stand-in for PowerPoint's part as the add-in's host: the program that loads the add-in as the VSTO
' runtime does, shows its ribbon, and plays the user's commands (ribbon clicks, keys, dialog answers).

Imports System.Drawing
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools
Imports Microsoft.VisualStudio.Tools.Applications.Runtime

''' <summary>
''' The host program: <c>PowerPoint.exe [FenroLix.dll] [commands-file]</c>. It creates the Application,
''' loads the add-in, runs one command a line (from the file, or standard input) and closes the add-in.
''' A test runs the same pieces in-process: Start, RunLine, Stop.
''' </summary>
Public Module Host

    Private Const CustomUI2009 As String = "http://schemas.microsoft.com/office/2009/07/customui"
    Private Const CustomUI2006 As String = "http://schemas.microsoft.com/office/2006/01/customui"

    Private mApp As Microsoft.Office.Interop.PowerPoint.Application
    Private mAddIn As IAddInEntryPoint
    ' the add-in's ribbon object, on which the XML's callbacks are called by name
    Private mRibbon As Object
    Private mRibbonUI As RibbonUI
    ' the XML's controls by id, in the XML's order, and what the ribbon last read from them
    Private mControls As Dictionary(Of String, XElement)
    Private ReadOnly mStates As New Dictionary(Of String, ControlState)
    ' the queued dialog answers (FORM, then its settings and button, or a file dialog's path), and
    ' the dialogs answered
    Private ReadOnly mAnswers As New List(Of List(Of String))
    Private ReadOnly mAnswered As New Dictionary(Of Form, Integer)
    ' the answered dialogs to close with their close box, as the user closes a dialog without an OK button
    Private ReadOnly mClosing As New HashSet(Of Form)
    Private mTimer As Timer

    ''' <summary>
    ''' What the ribbon shows of a control, read through its callbacks.
    ''' </summary>
    Private NotInheritable Class ControlState
        Public Label As String
        Public Enabled As Boolean
        Public Visible As Boolean
        Public Pressed As Boolean?
        Public Image As String
        Public ReadOnly Items As New List(Of String)
        Public ReadOnly Errors As New List(Of String)
    End Class

    ''' <summary>
    ''' Hands out the Application, for the add-in's GetHostItem.
    ''' </summary>
    Private NotInheritable Class HostServices
        Implements IServiceProvider

        Public Function GetService(serviceType As Type) As Object Implements IServiceProvider.GetService
            Return If(serviceType.IsInstanceOfType(mApp), mApp, Nothing)
        End Function
    End Class

    <STAThread>
    Public Sub Main(args As String())
        Dim addinPath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FenroLix.dll")
        If args.Length > 0 AndAlso args(0).EndsWith(".dll", StringComparison.OrdinalIgnoreCase) Then
            addinPath = args(0)
            args = args.Skip(1).ToArray()
        End If
        Start(addinPath)
        Dim input As TextReader = If(args.Length > 0, New StreamReader(args(0)), Console.In)
        Dim line As String = input.ReadLine()
        While line IsNot Nothing
            RunLine(line)
            line = input.ReadLine()
        End While
        [Stop]()
    End Sub

    ''' <summary>
    ''' Creates the Application and loads the add-in at the path as VSTO does: the class marked
    ''' StartupObject is built with a factory and a service provider, initialized, asked for its ribbon
    ''' (whose onLoad gets the ribbon handle), then started. Returns the add-in object.
    ''' </summary>
    Public Function Start(addinPath As String) As Object
        ' Windows gives each program the user's application-data folder as APPDATA, a name read in any case.
        For Each name As String In {"APPDATA", "AppData"}
            If String.IsNullOrEmpty(Environment.GetEnvironmentVariable(name)) Then Environment.SetEnvironmentVariable(name, Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData))
        Next
        mTimer = New Timer With {.Interval = 100}
        AddHandler mTimer.Tick, AddressOf AnswerDialog
        mTimer.Start()
        mApp = HostCommands.CreateApplication()
        Dim addInType As Type = Assembly.LoadFrom(addinPath).GetTypes().First(Function(t) t.IsDefined(GetType(StartupObjectAttribute), False))
        Dim addIn As Object = Activator.CreateInstance(addInType, New AddInFactory(), New HostServices())
        mAddIn = DirectCast(addIn, IAddInEntryPoint)
        mAddIn.Initialize()
        Dim ribbon As IRibbonExtensibility = mAddIn.CreateRibbonExtensibilityObject()
        mRibbon = ribbon
        LoadRibbon(ribbon.GetCustomUI("Microsoft.PowerPoint.Presentation"))
        mAddIn.InitializeDataBindings()
        mAddIn.FinishInitialization()
        Application.DoEvents()
        Console.WriteLine("started " & addInType.Name & " with " & mControls.Count & " ribbon controls")
        Return addIn
    End Function

    ''' <summary>
    ''' Closes the add-in (OnShutdown, which raises Shutdown) and stops answering dialogs.
    ''' </summary>
    Public Sub [Stop]()
        Try
            mAddIn.OnShutdown()
            Console.WriteLine("stopped")
        Catch ex As Exception
            PrintError(ex)
        End Try
        mTimer.Dispose()
        mStates.Clear()
        mAnswers.Clear()
        mAnswered.Clear()
        mClosing.Clear()
    End Sub

    ''' <summary>
    ''' Runs one command line and prints what it did (or <c>error: ...</c>).
    ''' </summary>
    Public Sub RunLine(line As String)
        If line.TrimStart().StartsWith("#") Then Return
        Dim args As List(Of String) = SplitLine(line)
        If args.Count = 0 Then Return
        Try
            Select Case args(0)
                Case "click"
                    Click(args(1))
                Case "check"
                    Check(args(1), Boolean.Parse(args(2)))
                Case "gallery"
                    PickItem(args(1), Integer.Parse(args(2), CultureInfo.InvariantCulture))
                Case "key"
                    PressKey(args(1))
                Case "answer"
                    mAnswers.Add(args.Skip(1).ToList())
                    Console.WriteLine("answer queued for " & args(1))
                Case "ribbon"
                    PrintRibbon()
                Case "clipboard"
                    Console.WriteLine("clipboard: " & Escape(Clipboard.GetText()))
                Case "setclipboard"
                    Clipboard.SetText(args(1).Replace(vbCr, vbCrLf))
                    Console.WriteLine("clipboard set")
                Case Else
                    If Not HostCommands.Execute(mApp, args) Then Console.WriteLine("error: unknown command " & args(0))
            End Select
        Catch ex As Exception
            PrintError(ex)
        End Try
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Splits a command line at spaces. An argument in double quotes may hold spaces; <c>\n</c>
    ''' becomes a paragraph mark (vbCr) and <c>\t</c> a tab.
    ''' </summary>
    Friend Function SplitLine(line As String) As List(Of String)
        Dim args As New List(Of String)
        Dim current As New StringBuilder()
        Dim inQuotes As Boolean = False
        Dim started As Boolean = False
        Dim i As Integer = 0
        While i < line.Length
            Dim c As Char = line(i)
            If c = """"c Then
                inQuotes = Not inQuotes
                started = True
            ElseIf c = "\"c AndAlso i + 1 < line.Length AndAlso (line(i + 1) = "n"c OrElse line(i + 1) = "t"c) Then
                current.Append(If(line(i + 1) = "n"c, vbCr, vbTab))
                started = True
                i += 1
            ElseIf Char.IsWhiteSpace(c) AndAlso Not inQuotes Then
                If started Then args.Add(current.ToString())
                current.Clear()
                started = False
            Else
                current.Append(c)
                started = True
            End If
            i += 1
        End While
        If started Then args.Add(current.ToString())
        Return args
    End Function

#Region "Ribbon"

    ''' <summary>
    ''' Reads the ribbon XML's controls (every element with an id but gallery items) and calls its
    ''' onLoad callback with the ribbon handle.
    ''' </summary>
    Private Sub LoadRibbon(xml As String)
        Dim root As XElement = XDocument.Parse(xml).Root
        If root.Name <> XName.Get("customUI", CustomUI2009) AndAlso root.Name <> XName.Get("customUI", CustomUI2006) Then
            Throw New InvalidDataException("The ribbon XML's root is " & root.Name.ToString() & ", not customUI")
        End If
        mControls = root.Descendants().Where(Function(e) e.Attribute("id") IsNot Nothing AndAlso e.Name.LocalName <> "item").ToDictionary(Function(e) e.Attribute("id").Value)
        mRibbonUI = New RibbonUI(mControls.Keys)
        mStates.Clear()
        If root.Attribute("onLoad") IsNot Nothing Then Callback(root.Attribute("onLoad").Value, mRibbonUI)
    End Sub

    ''' <summary>
    ''' Calls the ribbon object's public method of that name (any case, as Office calls by name)
    ''' that takes that many arguments.
    ''' </summary>
    Private Function Callback(name As String, ParamArray args() As Object) As Object
        Dim method As MethodInfo = mRibbon.GetType().GetMethods().FirstOrDefault(Function(m) String.Equals(m.Name, name, StringComparison.OrdinalIgnoreCase) AndAlso m.GetParameters().Length = args.Length)
        If method Is Nothing Then Throw New MissingMethodException("The ribbon has no callback " & name & " taking " & args.Length & " arguments")
        Return method.Invoke(mRibbon, args)
    End Function

    Private Function Attr(e As XElement, name As String) As String
        Return e.Attribute(name)?.Value
    End Function

    Private Function Element(id As String) As XElement
        If Not mControls.ContainsKey(id) Then Throw New ArgumentException("no ribbon control " & id)
        Return mControls(id)
    End Function

    ''' <summary>
    ''' What the ribbon shows of the control: read again through its callbacks when it was invalidated.
    ''' </summary>
    Private Function State(id As String) As ControlState
        If mRibbonUI.TakeStale(id) Then mStates(id) = Query(mControls(id))
        Return mStates(id)
    End Function

    Private Function Query(e As XElement) As ControlState
        Dim s As New ControlState()
        Dim control As New RibbonControl(Attr(e, "id"))
        s.Label = If(CStr(Ask(s, e, "getLabel", Attr(e, "label"), control)), "")
        s.Enabled = CBool(Ask(s, e, "getEnabled", Attr(e, "enabled") <> "false", control))
        s.Visible = CBool(Ask(s, e, "getVisible", Attr(e, "visible") <> "false", control))
        If e.Name.LocalName = "checkBox" OrElse e.Name.LocalName = "toggleButton" Then s.Pressed = CBool(Ask(s, e, "getPressed", False, control))
        If Attr(e, "getImage") IsNot Nothing Then
            s.Image = ImageText(Ask(s, e, "getImage", Nothing, control))
        Else
            s.Image = If(Attr(e, "image"), Attr(e, "imageMso"))
        End If
        If Attr(e, "getItemCount") IsNot Nothing Then
            For i As Integer = 0 To CInt(Ask(s, e, "getItemCount", 0, control)) - 1
                Dim item As String = "label=""" & CStr(Ask(s, e, "getItemLabel", "", control, i)) & """"
                If Attr(e, "getItemImage") IsNot Nothing Then item &= " image=" & ImageText(Ask(s, e, "getItemImage", Nothing, control, i))
                s.Items.Add(item)
            Next
        Else
            For Each item As XElement In e.Elements().Where(Function(x) x.Name.LocalName = "item")
                s.Items.Add("label=""" & Attr(item, "label") & """")
            Next
        End If
        Return s
    End Function

    ''' <summary>
    ''' Calls the callback that the element's attribute names. Without one, or when it throws (noted
    ''' in the state, as Office then shows nothing), gives the fallback.
    ''' </summary>
    Private Function Ask(s As ControlState, e As XElement, attribute As String, fallback As Object, ParamArray args() As Object) As Object
        Dim name As String = Attr(e, attribute)
        If name Is Nothing Then Return fallback
        Try
            Return Callback(name, args)
        Catch ex As Exception
            s.Errors.Add(attribute & " " & name & ": " & Describe(ex))
            Return fallback
        End Try
    End Function

    Private Function ImageText(image As Object) As String
        If image Is Nothing Then Return "none"
        If TypeOf image Is Image Then Return DirectCast(image, Image).Width & "x" & DirectCast(image, Image).Height
        Return image.GetType().Name
    End Function

    ''' <summary>
    ''' A control is enabled (or visible) when it and the controls that hold it are.
    ''' </summary>
    Private Function Shows(e As XElement, enabled As Boolean) As Boolean
        For Each node As XElement In e.AncestorsAndSelf()
            Dim id As String = Attr(node, "id")
            If id IsNot Nothing AndAlso mControls.ContainsKey(id) Then
                Dim s As ControlState = State(id)
                If Not If(enabled, s.Enabled, s.Visible) Then Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' A control can be used when it is enabled and visible.
    ''' </summary>
    Private Function Usable(e As XElement) As Boolean
        Return Shows(e, True) AndAlso Shows(e, False)
    End Function

    ''' <summary>
    ''' Prints each control as the user sees it: a control inside a disabled or hidden one is
    ''' disabled or hidden too.
    ''' </summary>
    Private Sub PrintRibbon()
        For Each id As String In mControls.Keys
            Dim s As ControlState = State(id)
            Dim e As XElement = mControls(id)
            Dim line As String = e.Name.LocalName & " " & id & " label=""" & Escape(s.Label) & """ enabled=" & Shows(e, True).ToString().ToLowerInvariant()
            If s.Pressed.HasValue Then line &= " pressed=" & s.Pressed.Value.ToString().ToLowerInvariant()
            If s.Image IsNot Nothing Then line &= " image=" & s.Image
            If Not Shows(e, False) Then line &= " visible=false"
            Console.WriteLine(line)
            For i As Integer = 0 To s.Items.Count - 1
                Console.WriteLine("  item " & i & " " & s.Items(i))
            Next
            For Each message As String In s.Errors
                Console.WriteLine("  error: " & message)
            Next
        Next
    End Sub

    ''' <summary>
    ''' The onAction of a button (a split button's id stands for its button part).
    ''' </summary>
    Private Sub Click(id As String)
        Dim e As XElement = Element(id)
        If e.Name.LocalName = "splitButton" Then e = e.Elements().First(Function(x) x.Name.LocalName = "button")
        If Not Usable(e) Then
            Console.WriteLine("click " & id & ": disabled")
            Return
        End If
        Console.WriteLine("click " & id & ": " & Attr(e, "onAction"))
        Callback(Attr(e, "onAction"), New RibbonControl(Attr(e, "id")))
    End Sub

    ''' <summary>
    ''' The onAction of a check box or toggle button, with its new pressed state.
    ''' </summary>
    Private Sub Check(id As String, pressed As Boolean)
        Dim e As XElement = Element(id)
        If e.Name.LocalName <> "checkBox" AndAlso e.Name.LocalName <> "toggleButton" Then Throw New ArgumentException(id & " is a " & e.Name.LocalName & ", not a checkBox or toggleButton")
        If Not Usable(e) Then
            Console.WriteLine("check " & id & ": disabled")
            Return
        End If
        Console.WriteLine("check " & id & " " & pressed.ToString().ToLowerInvariant() & ": " & Attr(e, "onAction"))
        Callback(Attr(e, "onAction"), New RibbonControl(id), pressed)
        ' Office shows the clicked state without asking getPressed again, until the control is invalidated
        State(id).Pressed = pressed
    End Sub

    ''' <summary>
    ''' The onAction of a gallery, with the item's id (its item element's, getItemID's, or one made up)
    ''' and index.
    ''' </summary>
    Private Sub PickItem(id As String, index As Integer)
        Dim e As XElement = Element(id)
        If Not Usable(e) Then
            Console.WriteLine("gallery " & id & ": disabled")
            Return
        End If
        Dim control As New RibbonControl(id)
        Dim items As List(Of XElement) = e.Elements().Where(Function(x) x.Name.LocalName = "item").ToList()
        Dim itemId As String
        If index < items.Count Then
            itemId = Attr(items(index), "id")
        ElseIf Attr(e, "getItemID") IsNot Nothing Then
            itemId = CStr(Callback(Attr(e, "getItemID"), control, index))
        Else
            ' an item without an id gets one made up by the host, as Office does
            itemId = "__id" & index
        End If
        Console.WriteLine("gallery " & id & " " & index & " (" & itemId & "): " & Attr(e, "onAction"))
        Callback(Attr(e, "onAction"), control, itemId, index)
    End Sub

#End Region

#Region "Keys and dialogs"

    ''' <summary>
    ''' Delivers a chord such as ctrl+alt+Up, shift+Z or alt: KeyDown, then KeyUp, to each live
    ''' keyboard hook, oldest first; a hook that sets Block keeps the event from the others.
    ''' </summary>
    Private Sub PressKey(chord As String)
        Dim modifiers As InputHelper.ModifierKeys = InputHelper.ModifierKeys.None
        Dim key As Keys = Keys.None
        For Each part As String In chord.Split("+"c)
            Select Case part.ToLowerInvariant()
                Case "ctrl", "control"
                    modifiers = modifiers Or InputHelper.ModifierKeys.Control
                    key = Keys.ControlKey
                Case "alt"
                    modifiers = modifiers Or InputHelper.ModifierKeys.Alt
                    key = Keys.Menu
                Case "shift"
                    modifiers = modifiers Or InputHelper.ModifierKeys.Shift
                    key = Keys.ShiftKey
                Case Else
                    key = CType([Enum].Parse(GetType(Keys), part, True), Keys)
            End Select
        Next
        Dim hooks As Integer = InputHelper.Hooks.LocalKeyboardHook.Live.Count
        Dim blocked As Boolean = False
        For Each state As InputHelper.KeyState In {InputHelper.KeyState.Down, InputHelper.KeyState.Up}
            Dim e As New InputHelper.EventArgs.KeyboardHookEventArgs(key, modifiers, state)
            For Each hook As InputHelper.Hooks.LocalKeyboardHook In InputHelper.Hooks.LocalKeyboardHook.Live.ToList()
                If Not InputHelper.Hooks.LocalKeyboardHook.Live.Contains(hook) Then Continue For
                hook.Deliver(e)
                If e.Block Then
                    blocked = True
                    Exit For
                End If
            Next
        Next
        Console.WriteLine("key " & chord & ": " & If(hooks = 0, "no hook", If(blocked, "blocked", "passed")))
    End Sub

    ''' <summary>
    ''' On each timer tick (ticks arrive while a dialog's modal loop runs): answers the newest modal
    ''' form once, with the first answer queued for its type. A message box prints its text and is
    ''' closed with the answer's button or its default one; a file dialog with the answer's path; a
    ''' dialog without an answer is cancelled. An answer ending in <c>close</c> leaves the dialog open
    ''' 3 s after its button, then prints what the dialog shows and closes it with its close box.
    ''' </summary>
    Private Sub AnswerDialog(sender As Object, args As EventArgs)
        Dim form As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If form Is Nothing Then Return
        If mAnswered.ContainsKey(form) Then
            mAnswered(form) += 1
            If mAnswered(form) = 30 AndAlso mClosing.Contains(form) Then
                PrintDialog(form)
                form.Close()
            ElseIf mAnswered(form) = 50 Then
                Console.WriteLine("error: " & FormName(form) & " still open after its answer; cancelled")
                form.DialogResult = DialogResult.Cancel
            End If
            Return
        End If
        mAnswered(form) = 0
        Dim name As String = FormName(form)
        Dim answer As List(Of String) = mAnswers.FirstOrDefault(Function(a) String.Equals(a(0), name, StringComparison.OrdinalIgnoreCase))
        If answer IsNot Nothing Then mAnswers.Remove(answer)
        Try
            If name = "MessageBox" Then
                Console.WriteLine("message: " & Escape(CStr(PrivateField(form, "msgbox_text"))))
                If answer IsNot Nothing AndAlso answer.Count > 1 Then
                    form.DialogResult = CType([Enum].Parse(GetType(DialogResult), answer.Last(), True), DialogResult)
                Else
                    form.DialogResult = DefaultResult(form)
                End If
            ElseIf answer Is Nothing Then
                Console.WriteLine("dialog: " & name & " (no answer)")
                form.DialogResult = DialogResult.Cancel
            ElseIf name.EndsWith("FileDialog") Then
                ' A file dialog's controls have no names: its answer is the file's path, typed in its
                ' file-name box before its Open (or Save) button is clicked.
                DirectCast(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(PrivateField(form, "owner")), ComboBox).Text = answer(1)
                Console.WriteLine("dialog: " & name & " answered with " & answer(1))
                form.BeginInvoke(New Action(Sub() Press(form, form.AcceptButton)))
            Else
                For Each setting As String In answer.Skip(1).Where(Function(a) a.Contains("="))
                    Dim parts As String() = setting.Split({"="c}, 2)
                    SetControl(form, parts(0), parts(1))
                Next
                Dim button As String = answer.Skip(1).LastOrDefault(Function(a) Not a.Contains("=") AndAlso a <> "close")
                Console.WriteLine("dialog: " & name & " answered" & If(button Is Nothing, "", " with " & button))
                If answer.Last() = "close" Then
                    mClosing.Add(form)
                    If button Is Nothing Then Return
                End If
                Dim target As IButtonControl = If(button Is Nothing, form.AcceptButton, DirectCast(FindControl(form, button), IButtonControl))
                ' Clicked once this tick is over: the timer does not tick again while its handler runs,
                ' and the click may open another dialog that needs answering.
                form.BeginInvoke(New Action(Sub() Press(form, target)))
            End If
        Catch ex As Exception
            PrintError(ex)
            form.DialogResult = DialogResult.Cancel
        End Try
    End Sub

    ''' <summary>
    ''' Prints the text of each label, text box and spin box of the dialog, on any of its tabs.
    ''' </summary>
    Private Sub PrintDialog(parent As Control)
        If TypeOf parent Is Form Then Console.WriteLine("dialog: " & FormName(DirectCast(parent, Form)) & " shows")
        For Each c As Control In parent.Controls
            If TypeOf c Is Label OrElse TypeOf c Is TextBoxBase OrElse TypeOf c Is UpDownBase Then Console.WriteLine("  " & c.Name & ": " & Escape(c.Text))
            If Not TypeOf c Is UpDownBase Then PrintDialog(c)
        Next
    End Sub

    ''' <summary>
    ''' Clicks the dialog's button; without one the dialog is closed with OK.
    ''' </summary>
    Private Sub Press(form As Form, button As IButtonControl)
        Try
            If button Is Nothing Then
                form.DialogResult = DialogResult.OK
            Else
                button.PerformClick()
            End If
        Catch ex As Exception
            PrintError(ex)
            form.DialogResult = DialogResult.Cancel
        End Try
    End Sub

    ''' <summary>
    ''' A message box's default button, as Windows chooses it from its buttons and default-button
    ''' setting (under Mono the message box is a form that keeps both in private fields).
    ''' </summary>
    Private Function DefaultResult(box As Form) As DialogResult
        Dim results As DialogResult()
        Select Case CType(PrivateField(box, "msgbox_buttons"), MessageBoxButtons)
            Case MessageBoxButtons.OKCancel
                results = {DialogResult.OK, DialogResult.Cancel}
            Case MessageBoxButtons.AbortRetryIgnore
                results = {DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore}
            Case MessageBoxButtons.YesNoCancel
                results = {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
            Case MessageBoxButtons.YesNo
                results = {DialogResult.Yes, DialogResult.No}
            Case MessageBoxButtons.RetryCancel
                results = {DialogResult.Retry, DialogResult.Cancel}
            Case Else
                results = {DialogResult.OK}
        End Select
        Dim index As Integer = CInt(PrivateField(box, "msgbox_default")) >> 8
        Return results(Math.Min(index, results.Length - 1))
    End Function

    ''' <summary>
    ''' The form's class name; a message box (a private form class under Mono) is "MessageBox", and
    ''' a common dialog's form is named after its dialog (OpenFileDialog).
    ''' </summary>
    Private Function FormName(form As Form) As String
        If form.GetType().DeclaringType Is GetType(MessageBox) Then Return "MessageBox"
        If form.GetType().DeclaringType Is GetType(CommonDialog) Then Return PrivateField(form, "owner").GetType().Name
        Return form.GetType().Name
    End Function

    Private Function PrivateField(target As Object, name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    Private Function FindControl(form As Form, name As String) As Control
        Dim found As Control() = form.Controls.Find(name, True)
        If found.Length = 0 Then Throw New ArgumentException(form.GetType().Name & " has no control " & name)
        Return found(0)
    End Function

    ''' <summary>
    ''' Sets a dialog's control: a NumericUpDown's value, a CheckBox's or RadioButton's state, a
    ''' ComboBox's index or text, a TabControl's page (by its index or name), any other control's text.
    ''' </summary>
    Private Sub SetControl(form As Form, name As String, value As String)
        Dim target As Control = FindControl(form, name)
        Dim index As Integer
        If TypeOf target Is TabControl Then
            If Integer.TryParse(value, index) Then
                DirectCast(target, TabControl).SelectedIndex = index
            Else
                DirectCast(target, TabControl).SelectedTab = DirectCast(FindControl(form, value), TabPage)
            End If
        ElseIf TypeOf target Is NumericUpDown Then
            DirectCast(target, NumericUpDown).Value = Decimal.Parse(value, CultureInfo.InvariantCulture)
        ElseIf TypeOf target Is CheckBox Then
            DirectCast(target, CheckBox).Checked = Boolean.Parse(value)
        ElseIf TypeOf target Is RadioButton Then
            DirectCast(target, RadioButton).Checked = Boolean.Parse(value)
        ElseIf TypeOf target Is ComboBox Then
            Dim combo As ComboBox = DirectCast(target, ComboBox)
            If Not Integer.TryParse(value, index) Then index = combo.FindStringExact(value)
            If index >= 0 Then combo.SelectedIndex = index Else combo.Text = value
        Else
            target.Text = value
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Text on one line: paragraph and line breaks as \n, tabs as \t.
    ''' </summary>
    Private Function Escape(text As String) As String
        If text Is Nothing Then Return ""
        Return text.Replace(vbCrLf, "\n").Replace(vbCr, "\n").Replace(vbLf, "\n").Replace(vbTab, "\t")
    End Function

    Private Function Describe(ex As Exception) As String
        If TypeOf ex Is TargetInvocationException AndAlso ex.InnerException IsNot Nothing Then ex = ex.InnerException
        Return ex.GetType().Name & ": " & ex.Message
    End Function

    ''' <summary>
    ''' Prints the error on one line, and its trace to standard error.
    ''' </summary>
    Private Sub PrintError(ex As Exception)
        Console.WriteLine("error: " & Describe(ex))
        Console.Error.WriteLine(ex.ToString())
    End Sub

End Module
