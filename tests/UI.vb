Imports System.Collections.Concurrent
Imports System.IO
Imports System.Threading

''' <summary>
''' Runs each test on one thread that owns the program's forms, as the program's own UI thread
''' does, and starts each from a fresh program state behind the licence check.
''' </summary>
Friend Module UI
    Private ReadOnly Jobs As New BlockingCollection(Of Action)
    Private ReadOnly Worker As Thread = StartWorker()

    Private Function StartWorker() As Thread
        Dim t As New Thread(Sub()
                                For Each job As Action In Jobs.GetConsumingEnumerable()
                                    job()
                                Next
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        Return t
    End Function

    Sub Run(ByVal body As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            Jobs.Add(Sub()
                         Dim culture As Globalization.CultureInfo = Thread.CurrentThread.CurrentCulture
                         Try
                             body()
                         Catch ex As Exception
                             failure = ex
                         Finally
                             Thread.CurrentThread.CurrentCulture = culture
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ReadOnly Property AppDir As String
        Get
            Return Application.StartupPath
        End Get
    End Property

    ''' <summary>Closes what the last test left open and forgets its layout, files and settings.</summary>
    Sub Fresh(Optional ByVal keepFiles As Boolean = False)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.IsMdiChild Then Continue For
            f.Close()
            f.Dispose()
        Next
        gFormFront = Nothing
        gFormBack = Nothing
        gCurrLayout = ""
        gLayout2Open = ""
        gFocusFace = ""
        gFocusObject = ""
        gOpenMode = ""
        gCameraZoom = ""
        gMagneticStripe = New MagneticValues
        myConfig = New clsXML
        g_xmlLayout = New clsXML
        If keepFiles Then Exit Sub
        If Directory.Exists(Path.Combine(AppDir, "Layouts")) Then Directory.Delete(Path.Combine(AppDir, "Layouts"), True)
        File.Delete(Path.Combine(AppDir, "CapturePrint.cfg"))
        File.Delete(Path.Combine(AppDir, "ers.log"))
    End Sub

    ''' <summary>A fresh start behind the licence: settings read, main window shown.</summary>
    Function Start() As frmMain
        Fresh()
        SetGlobalVariables()
        Dim main As frmMain = CapturePrint.My.MyProject.Forms.frmMain
        main.Show()
        Return main
    End Function

    ''' <summary>Started with a new layout whose front face has the focus.</summary>
    Function StartWithLayout(ByVal name As String) As frmMain
        Dim main As frmMain = Start()
        CreateNewLayout(name)
        gFocusFace = "Front"
        Return main
    End Function

    ''' <summary>Acts on the next form of the given type once a modal loop shows it.</summary>
    Sub WhenShown(ByVal typeName As String, ByVal action As Action(Of Form))
        Dim poll As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler poll.Tick, Sub()
                                  Dim shown As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = typeName AndAlso f.Visible)
                                  If shown Is Nothing Then Exit Sub
                                  poll.Dispose()
                                  action(shown)
                              End Sub
        poll.Start()
    End Sub

    ''' <summary>Answers the next message box with the button whose text holds the answer.</summary>
    Sub Answer(ByVal answer As String, Optional ByVal seen As List(Of String) = Nothing)
        WhenShown("MessageBoxForm", Sub(box)
                                        If seen IsNot Nothing Then seen.Add(box.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(box))
                                        box.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = answer).PerformClick()
                                    End Sub)
    End Sub

    ''' <summary>Picks the file at this full path in the next file dialog shown.</summary>
    Sub PickFile(ByVal file As String)
        WhenShown("DialogForm", Sub(box)
                                    Const hidden As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
                                    Dim dialog As Object = box.GetType.GetField("owner", hidden).GetValue(box)
                                    ' Mono makes the folder's picture thumbnails on a thread that waits for this
                                    ' one, and closing the dialog while it works hangs both: let it finish first.
                                    PumpUntil(Function() False, 1)
                                    CType(GetType(FileDialog).GetField("fileNameComboBox", hidden).GetValue(dialog), ComboBox).Text = file
                                    CType(GetType(FileDialog).GetField("openSaveButton", hidden).GetValue(dialog), Button).PerformClick()
                                End Sub)
    End Sub

    ''' <summary>A file that the All Files filter lets through but that holds no picture.</summary>
    Function NotAPicture() As String
        File.WriteAllText(Path.Combine(AppDir, "NotAPicture.txt"), "no picture")
        Return Path.Combine(AppDir, "NotAPicture.txt")
    End Function

    ''' <summary>Raises an event on a control as the window system would, through its On... method.</summary>
    Sub Raise(ByVal target As Control, ByVal handler As String, ByVal args As EventArgs)
        GetType(Control).GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(target, {args})
    End Sub

    ''' <summary>A click, or a left-button mouse event at x, y.</summary>
    Sub Raise(ByVal target As Control, ByVal handler As String, Optional ByVal x As Integer = 0, Optional ByVal y As Integer = 0)
        Raise(target, handler, If(handler = "OnClick", EventArgs.Empty, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)))
    End Sub

    ''' <summary>Lets the UI thread handle its messages until the condition holds.</summary>
    Function PumpUntil(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 20) As Boolean
        Dim limit As Date = Now.AddSeconds(seconds)
        While Not condition()
            If Now > limit Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Return True
    End Function
End Module
