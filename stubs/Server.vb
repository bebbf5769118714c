' STAND-IN for the program's web service (DTB) and its update host: not the vendor's server.
' HttpListener on 127.0.0.1, state in memory. It mails nothing: each code it would send is written
' to the console. Billing answers unpaid, and the licence side always refuses.
'   mono Stubs.exe server [port] [published version]
'   mono Stubs.exe plug [serial port] | unplug      (the RFID reader stand-in, Reader.vb)
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Module Server

    ' Cenik: id, note, price (products as Licence.LicenceList)
    Private ReadOnly Cenik As Object() = {
        New With {.id = 1, .note = "Free", .price = 0D},
        New With {.id = 2, .note = "Basic", .price = 99D},
        New With {.id = 3, .note = "Flex", .price = 490D},
        New With {.id = 4, .note = "Business", .price = 490D},
        New With {.id = 5, .note = "Domain", .price = 4900D},
        New With {.id = 6, .note = "Individual", .price = 1990D}}

    Private ReadOnly Poptavky As New Dictionary(Of String, Integer)        ' e-mail -> product
    Private ReadOnly Odeslano As New Dictionary(Of String, Date)           ' e-mail -> last code sent
    Private ReadOnly Objednavky As New Dictionary(Of String, String)       ' vs -> e-mail
    Private ReadOnly rnd As New Random()
    Private vsDalsi As Long = 2026000001
    Private verze As String = "1.0.10"

    Sub Main(args As String())
        Select Case If(args.Length > 0, args(0), "server")
            Case "plug" : Reader.Plug(If(args.Length > 1, args(1), "/dev/ttyS0")) : Return
            Case "unplug" : Reader.Unplug() : Return
        End Select
        Dim port = If(args.Length > 1, args(1), "8087")
        If args.Length > 2 Then verze = args(2)
        Dim listener As New HttpListener()
        listener.Prefixes.Add($"http://127.0.0.1:{port}/")
        listener.Start()
        Console.WriteLine($"stand-in server on http://127.0.0.1:{port}/, version {verze}")
        Do
            Dim ctx = listener.GetContext()
            Try
                Dim body = New StreamReader(ctx.Request.InputStream).ReadToEnd()
                Dim req = If(body = "", New JObject(), JObject.Parse(body))
                Dim answer = Odpoved(ctx.Request.Url.AbsolutePath.Split("/"c).Last(), req)
                Dim bytes = Encoding.UTF8.GetBytes(answer.Item2)
                ctx.Response.StatusCode = answer.Item1
                ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            Catch ex As Exception
                ctx.Response.StatusCode = 400
            End Try
            ctx.Response.Close()
        Loop
    End Sub

    Private Function Json(o As Object) As (Integer, String)
        Return (200, JsonConvert.SerializeObject(o))
    End Function

    Private Function Odpoved(path As String, req As JObject) As (Integer, String)
        Dim email = CStr(req("email"))
        SyncLock Poptavky
            Select Case path
                Case "email_verify_send"
                    If Objednavky.ContainsValue(email) Then Return Json(New With {.status = "already_ordered"})
                    If Odeslano.ContainsKey(email) AndAlso (Date.Now - Odeslano(email)).TotalSeconds < 60 Then Return Json(New With {.status = "too_soon"})
                    Odeslano(email) = Date.Now
                    Poptavky(email) = CInt(req("id_product"))
                    Console.WriteLine($"code for {email}: {rnd.Next(100000, 999999)}")
                    Return Json(New With {.status = "sent"})
                Case "create_pc_token"
                    Console.WriteLine($"PC code for {email}: {rnd.Next(100000, 999999)}")
                    Return Json(New With {.success = True})
                Case "create_order_universal"
                    If email Is Nothing OrElse Not Poptavky.ContainsKey(email) Then Return Json(New With {.status = "missing_email"})
                    If Poptavky(email) = 1 Then Return Json(New With {.status = "free_licence_created"})
                    Dim vs = vsDalsi.ToString()
                    vsDalsi += 1
                    Objednavky(vs) = email
                    Return Json(New With {.status = "ok", .vs = vs, .price = Cenik(Poptavky(email) - 1).price})
                Case "update_billing"
                    If Objednavky.ContainsKey(CStr(req("vs"))) Then Return Json(New With {.status = "ok"})
                    Return (404, JsonConvert.SerializeObject(New With {.status = "error", .[error] = "order_not_found"}))
                Case "get_prices"
                    Return Json(Cenik)
                Case "version.txt"
                    Return (200, verze)
                Case Else
                    ' activate_pc, get_pc_status, get_pc_list_by_token, retire_pc_by_token: the
                    ' licence server is not here, so every licence call is refused.
                    Return (403, JsonConvert.SerializeObject(New With {.error = "licence_server_unavailable"}))
            End Select
        End SyncLock
    End Function
End Module
