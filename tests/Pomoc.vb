Imports System.Net
Imports System.Reflection
Imports System.Text
Imports System.Threading

''' <summary>
''' Pomocník testů: testy běží jeden po druhém na jednom vlákně UI nad
''' prázdnými soubory v pracovní složce; na dialogy odpovídá test.
''' </summary>
Public Module Pomoc
    Public Const Data As String = "C:\ProgramData\WinTagEnter"
    Public Texty As New List(Of String)
    Public Odpovedi As New Queue(Of MsgBoxResult)
    Public Hesla As New Queue(Of String)
    Public NaFormular As Action(Of Form)
    Private hotove As New HashSet(Of Form)

    ''' <summary>
    ''' One UI thread for all tests, as the program has one: Mono's WinForms posts async
    ''' continuations to the first thread that made a control.
    ''' </summary>
    Private ReadOnly Prace As New Concurrent.BlockingCollection(Of Action)
    Private ReadOnly UI As Thread = ZalozUI()

    Public Sub Konec()
        Prace.CompleteAdding()
        UI.Join()
    End Sub

    Private Function ZalozUI() As Thread
        Dim t As New Thread(Sub()
                                For Each ukol In Prace.GetConsumingEnumerable()
                                    ukol()
                                Next
                            End Sub) With {.IsBackground = True}
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    Public Function Okno() As frmHlavni
        Return Global.WinTagEnter.My.MyProject.Forms.frmHlavni
    End Function

    ''' <summary>Runs the test body on a new thread with clean files, and answers the dialogs.</summary>
    Public Sub Spust(telo As Action)
        ' run.sh prepares the temporary home as the working folder (stubs/windows-paths.sh)
        Directory.SetCurrentDirectory(Environment.GetEnvironmentVariable("HOME"))
        For Each soubor In {"usk.key", "data.dat", "id.lic", "domain.lic", "test-domain.txt"}
            File.Delete(Data & "\" & soubor)
        Next
        Dim nastaveni = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "WinTagEnter")
        If Directory.Exists(nastaveni) Then Directory.Delete(nastaveni, True)
        SettingsManager.Settings = Nothing
        Hlavni.MyLicence = Nothing
        Hlavni.MyLogins = New List(Of LoginList)
        Hlavni.MyPcs = New List(Of PcItem)
        Texty.Clear() : Odpovedi.Clear() : Hesla.Clear() : hotove.Clear()
        NaFormular = Nothing
        Environment.SetEnvironmentVariable("WINTAGENTER_SERVER", "http://127.0.0.1:9")
        Dim chyba As Exception = Nothing
        Dim hotovo As New ManualResetEventSlim()
        Prace.Add(Sub()
                      Dim t As New System.Windows.Forms.Timer With {.Interval = 30}
                      AddHandler t.Tick, AddressOf Odpovez
                      t.Start()
                      Try
                          telo()
                      Catch ex As Exception
                          chyba = ex
                      End Try
                      t.Dispose()
                      For Each f In Application.OpenForms.Cast(Of Form).ToList()
                          f.Dispose()
                      Next
                      hotovo.Set()
                  End Sub)
        hotovo.Wait()
        If chyba IsNot Nothing Then Throw New Exception(chyba.ToString())
    End Sub

    Private Sub Odpovez(sender As Object, e As EventArgs)
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible OrElse hotove.Contains(f) Then Continue For
            If TypeOf f Is frmMyMsgbox Then
                Dim m = CType(f, frmMyMsgbox)
                Texty.Add(m._text)
                m._return = If(Odpovedi.Count > 0, Odpovedi.Dequeue(), MsgBoxResult.Ok)
                hotove.Add(f)
                m.Close()
            ElseIf TypeOf f Is frmLock Then
                Dim l = CType(f, frmLock)
                hotove.Add(f)
                Dim heslo = Hesla.Dequeue()
                If heslo Is Nothing Then
                    l.Close()
                Else
                    l.TextBox1.Text = heslo
                    l.btAppUnLock.PerformClick()
                End If
            ElseIf f.GetType().Name = "MessageBoxForm" Then
                ' Mono's own MessageBox, shown by MsgBox and MessageBox.Show
                Texty.Add(Pole(Of String)(f, "msgbox_text"))
                hotove.Add(f)
                f.Close()
            ElseIf NaFormular IsNot Nothing AndAlso Not TypeOf f Is frmHlavni Then
                hotove.Add(f)
                ' posted, so that the timer goes on answering the dialogs this one opens
                Dim okno = f
                f.BeginInvoke(Sub() NaFormular(okno))
            End If
        Next
    End Sub

    ''' <summary>The start as Program.Main does it, with Show in place of Application.Run.</summary>
    Public Function Otevri() As frmHlavni
        SettingsManager.LoadSettings()
        Lang.PrepnoutJazyk(SettingsManager.Settings.UserLang)
        Okno.Show()
        Cekej(Function() Okno.Visible)
        Return Okno()
    End Function

    ''' <summary>
    ''' Program.Main as the user starts it; the window is closed once hotovo() holds (or after 20 s).
    ''' Returns when the program ends: True when the test closed the window, False when it ended itself.
    ''' </summary>
    Public Function Start(Optional hotovo As Func(Of Boolean) = Nothing) As Boolean
        Dim konec = Date.Now.AddSeconds(20)
        Dim od As Date? = Nothing
        Dim zavreno = False
        ' hotovo() must hold for a while, so that the window closes from the program's own loop,
        ' not from a dialog's that is just ending
        Dim zavri As EventHandler = Sub()
                                         If Not If(hotovo?.Invoke(), False) Then od = Nothing Else If od Is Nothing Then od = Date.Now
                                         If Okno.Visible AndAlso (Date.Now - If(od, Date.MaxValue) > TimeSpan.FromMilliseconds(300) OrElse Date.Now > konec) Then
                                             zavreno = True
                                             Okno.Close()
                                         End If
                                     End Sub
        AddHandler Application.Idle, zavri
        Program.Main()
        RemoveHandler Application.Idle, zavri
        Return zavreno
    End Function

    ''' <summary>A licence of the given tier, saved by the program's own SaveLicenceList.</summary>
    Public Sub DejLicenci(ko As Licence.LicenceList, Optional max As Integer = 5)
        Hlavni.MyLicence = LicenceModul.NovaLicence()
        With Hlavni.MyLicence
            .id_product = ko
            .ko = ko
            .enabled = True
            .email = "novak@example.cz"
            .max_login = max
            .max_tag = max
        End With
        Hlavni.SaveLicenceList()
    End Sub

    Public Sub Cekej(podminka As Func(Of Boolean), Optional ms As Integer = 8000)
        Dim konec = Date.Now.AddMilliseconds(ms)
        While Not podminka() AndAlso Date.Now < konec
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Assert.True(podminka(), "the awaited state did not come; dialogs: " & String.Join(" | ", Texty))
    End Sub

    Public Sub Pockej(ms As Integer)
        Dim konec = Date.Now.AddMilliseconds(ms)
        While Date.Now < konec
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Raises a control's event (OnClick, OnMouseClick...) as a user's action does.</summary>
    Public Sub Udalost(ctrl As Object, metoda As String, Optional args As EventArgs = Nothing)
        ctrl.GetType().GetMethod(metoda, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(ctrl, {If(args, EventArgs.Empty)})
    End Sub

    Public Sub Klik(ctrl As Control)
        Udalost(ctrl, "OnClick")
    End Sub

    Public Function Pole(Of T)(obj As Object, nazev As String) As T
        Return CType(obj.GetType().GetField(nazev, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(obj), T)
    End Function

    ''' <summary>
    ''' The test's own web responder on 127.0.0.1: path (last part) -> status and body. The
    ''' program is pointed at it by WINTAGENTER_SERVER.
    ''' </summary>
    Public Class Responder
        Implements IDisposable
        Public ReadOnly Odpovedi As New Dictionary(Of String, (Integer, String))
        Private ReadOnly prijate As New List(Of String)

        ''' <summary>The requests so far ("path body"), copied under the lock.</summary>
        Public ReadOnly Property Dotazy As List(Of String)
            Get
                SyncLock prijate
                    Return prijate.ToList()
                End SyncLock
            End Get
        End Property
        Private ReadOnly listener As New HttpListener()

        Public Sub New()
            Dim port = New Random(Guid.NewGuid().GetHashCode()).Next(20000, 40000)
            listener.Prefixes.Add($"http://127.0.0.1:{port}/")
            listener.Start()
            Environment.SetEnvironmentVariable("WINTAGENTER_SERVER", $"http://127.0.0.1:{port}")
            Dim t As New Thread(AddressOf Obsluha) With {.IsBackground = True}
            t.Start()
        End Sub

        Private Sub Obsluha()
            While listener.IsListening
                Try
                    Dim ctx = listener.GetContext()
                    Dim cesta = ctx.Request.Url.AbsolutePath.Split("/"c).Last()
                    SyncLock prijate
                        prijate.Add(cesta & " " & New StreamReader(ctx.Request.InputStream).ReadToEnd())
                    End SyncLock
                    Dim odp = If(Odpovedi.ContainsKey(cesta), Odpovedi(cesta), (404, "{""error"":""not_found""}"))
                    Dim b = Encoding.UTF8.GetBytes(odp.Item2)
                    ctx.Response.StatusCode = odp.Item1
                    ctx.Response.OutputStream.Write(b, 0, b.Length)
                    ctx.Response.Close()
                Catch
                End Try
            End While
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            listener.Close()
        End Sub
    End Class
End Module

''' <summary>All test classes share the one UI thread; it ends after the last test.</summary>
<CollectionDefinition("UI")>
Public Class UiKolekce
    Implements ICollectionFixture(Of KonecUI)
End Class

Public Class KonecUI
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Pomoc.Konec()
    End Sub
End Class
