Imports System.Reflection
Imports SteepValley.Windows.Forms.ThemedControls

''' <summary>
''' Starts the program as its own start does, on a fresh copy of the shipped data, and answers the
''' dialogs it opens.
''' </summary>
Public Module Program
    Public ReadOnly Property DataFile() As String
        Get
            Return Path.Combine(Application.StartupPath, "Data", "XML", "file.xml")
        End Get
    End Property

    ''' <summary>The shipped file.xml (unless firstRun, with a template chosen) and, unless unregistered, a User.dat.</summary>
    Public Sub Reset(Optional ByVal firstRun As Boolean = False, Optional ByVal registered As Boolean = True)
        Dim userDat As String = Path.Combine(Application.StartupPath, "User.dat")
        File.Delete(userDat)
        If registered Then
            Using stream As FileStream = File.Create(userDat)
                Dim key As New CDKeyModal()
                key.CDKey = "TEST-KEY"
                Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                formatter.Serialize(stream, key)
            End Using
        End If
        Dim seeded As String = File.ReadAllText(Path.Combine(Application.StartupPath, "..", "..", "..", "src", "Data", "XML", "file.xml"))
        If Not firstRun Then
            seeded = seeded.Replace("<Template>UNSELECTED</Template>", "<Template>Corporate</Template>").Replace("<TCategory>UNSELECTED</TCategory>", "<TCategory>Business</TCategory>")
        End If
        Directory.CreateDirectory(Path.GetDirectoryName(DataFile))
        File.WriteAllText(DataFile, seeded)
        MyXmlClass.MyXmlObject = Nothing
        MainForm.CultureID = "en"
        MainForm.AppTheme = ThemeStyle.NormalColor
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en")
    End Sub

    ''' <summary>
    ''' Runs a test on a thread of its own: closing the main window ends its thread's message loops
    ''' (Application.ExitThread), which must not reach the next test.
    ''' </summary>
    Public Sub OnOwnThread(ByVal body As Action)
        Dim failure As Exception = Nothing
        Dim thread As New Threading.Thread(Sub()
                                               Try
                                                   body()
                                               Catch ex As Exception
                                                   failure = ex
                                               End Try
                                               ReleaseForms()
                                           End Sub)
        thread.SetApartmentState(Threading.ApartmentState.STA)
        thread.Start()
        thread.Join()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private ReadOnly created As New List(Of Form)

    ''' <summary>
    ''' Disposes the windows a test opened, each detached from its owner first: Mono's finalizer
    ''' would otherwise detach it later, on its own thread, from an owner that is gone.
    ''' </summary>
    Private Sub ReleaseForms()
        SyncLock created
            For Each form As Form In Enumerable.Reverse(created).ToArray()
                Try
                    form.Owner = Nothing
                Catch
                End Try
                Try
                    form.Dispose()
                Catch
                End Try
            Next
            created.Clear()
        End SyncLock
    End Sub

    Public Function Start() As MainForm
        Dim main As New MainForm()
        SyncLock created
            created.Add(main)
        End SyncLock
        main.Show()
        Pump(Function() main.Visible)
        Return main
    End Function

    Public Function Pump(ByVal until As Func(Of Boolean), Optional ByVal milliseconds As Integer = 3000) As Boolean
        Dim ends As DateTime = DateTime.Now.AddMilliseconds(milliseconds)
        While Not until() AndAlso DateTime.Now < ends
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return until()
    End Function

    ''' <summary>Runs the action while each form opened meanwhile is handed once to onDialog (a UI-thread timer).</summary>
    Public Sub WithDialogs(ByVal action As Action, ByVal onDialog As Action(Of Form))
        Dim seen As List(Of Form) = Application.OpenForms.Cast(Of Form)().ToList()
        ' Posting to a control of this thread wakes a modal loop whose form was closed from a nested one.
        Using waker As New Control(), timer As New Timer With {.Interval = 300}
            waker.CreateControl()
            AddHandler timer.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form)().Except(seen).Where(Function(o) o.IsHandleCreated).ToArray()
                                           seen.Add(f)
                                           SyncLock created
                                               created.Add(f)
                                           End SyncLock
                                           waker.BeginInvoke(New MethodInvoker(Sub() onDialog(f)))
                                       Next
                                       waker.BeginInvoke(New MethodInvoker(Sub()
                                                                           End Sub))
                                   End Sub
            timer.Start()
            action()
        End Using
    End Sub

    ''' <summary>Clicks the button with one of the texts (a message box may speak the UI language); else closes the form.</summary>
    Public Sub ClickButton(ByVal form As Form, ByVal ParamArray texts() As String)
        If form.InvokeRequired Then
            ' A message box of a background thread is answered on its own thread.
            form.BeginInvoke(New MethodInvoker(Sub() ClickButton(form, texts)))
            Return
        End If
        Dim button As Button = All(form).OfType(Of Button)().FirstOrDefault(Function(b) texts.Contains(b.Text.Replace("&", "")))
        If button Is Nothing Then
            form.Close()
        Else
            button.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Closes a form as its close box does: with a WM_CLOSE message that its loop dispatches (a form
    ''' closed from a posted method lets the loop run on through what was posted meanwhile).
    ''' </summary>
    Public Sub CloseBox(ByVal form As Form)
        Dim xplat As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI")
        Dim close As Object = [Enum].ToObject(GetType(Form).Assembly.GetType("System.Windows.Forms.Msg"), &H10)
        xplat.GetMethod("PostMessage", BindingFlags.NonPublic Or BindingFlags.Static, Nothing, New Type() {GetType(IntPtr), close.GetType(), GetType(IntPtr), GetType(IntPtr)}, Nothing).Invoke(Nothing, New Object() {form.Handle, close, IntPtr.Zero, IntPtr.Zero})
    End Sub

    Public Function All(ByVal parent As Control) As IEnumerable(Of Control)
        Dim found As New List(Of Control)
        For Each child As Control In parent.Controls
            found.Add(child)
            found.AddRange(All(child))
        Next
        Return found
    End Function

    Public Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase).GetValue(target)
    End Function

    Public Sub SetField(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).SetValue(target, value)
    End Sub

    Public Sub Raise(ByVal target As Object, ByVal method As String, ByVal args As Object)
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {args})
    End Sub

    Public Function Saved(ByVal table As String, ByVal column As String) As String
        Dim ds As New DataSet()
        ds.ReadXml(DataFile)
        Return CStr(ds.Tables(table).Rows(0)(column))
    End Function
End Module

Public Module Messages
    ''' <summary>The text of a message box (Mono's message box keeps it in a field).</summary>
    Public Function MessageText(ByVal box As Form) As String
        Dim text As Reflection.FieldInfo = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If text Is Nothing Then Return box.Text
        Return CStr(text.GetValue(box))
    End Function
End Module
