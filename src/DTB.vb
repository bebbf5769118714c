Imports Newtonsoft.Json.Linq
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports System.Text.Json
Imports Newtonsoft.Json


''' <summary>
''' Every function here turns network, HTTP and parse failures into a return value (an error object,
''' False or Nothing), so callers must check the result instead of catching exceptions.
''' </summary>
Public Module DTB

    ' WinTag API - Společná konfigurace
    Private MyApiKey As String = "YOUR_PUBLISHABLE_API_KEY"
    ''' <summary>
    ''' All function endpoints except get_prices take a JSON body sent by POST as UTF-8
    ''' application/json.
    ''' </summary>
    Private MyEmailUrl As String = "https://functions.example/functions/v1/email_verify_send"
    Private MyVerifyUrl As String = "https://functions.example/functions/v1/email_verify_check"
    Private MyOrderUrl As String = "https://functions.example/functions/v1/create_order_universal"
    Private MyActivateUrl As String = "https://functions.example/functions/v1/activate_pc"
    Private MyUpdateBillingUrl As String = "https://functions.example/functions/v1/update_billing"
    Private MyLoginEmail As String = "https://functions.example/functions/v1/create_pc_token"
    Private MyGetPCs As String = "https://functions.example/functions/v1/get_pc_list_by_token"
    Private MyRetirePc As String = "https://functions.example/functions/v1/retire_pc_by_token"
    Private MyGetPricesUrl As String = "https://functions.example/functions/v1/get_prices"
    Private MyGetPcStatus As String = "https://functions.example/functions/v1/get_pc_status"

    ' HttpClient je thread-safe a doporučuje se použít jako singleton
    Private ReadOnly handler As New HttpClientHandler() With {
        .UseProxy = True,
        .Proxy = WebRequest.DefaultWebProxy,
        .UseDefaultCredentials = True,
        .DefaultProxyCredentials = CredentialCache.DefaultCredentials
    }
    ''' <summary>
    ''' One client is shared by every call in this module and is public. It uses the system proxy
    ''' with the logged-on user's default credentials.
    ''' </summary>
    Public ReadOnly client As New HttpClient(New ServerSetting With {.InnerHandler = handler})

    ''' <summary>
    ''' The setting WINTAGENTER_SERVER (for example http://127.0.0.1:8087) replaces the scheme and
    ''' host of every address called here. Unset, the addresses stay as they are.
    ''' </summary>
    Private Class ServerSetting
        Inherits DelegatingHandler

        Protected Overrides Function SendAsync(request As HttpRequestMessage, cancellationToken As Threading.CancellationToken) As Task(Of HttpResponseMessage)
            Dim server = Environment.GetEnvironmentVariable("WINTAGENTER_SERVER")
            If Not String.IsNullOrEmpty(server) Then request.RequestUri = New Uri(New Uri(server), request.RequestUri.PathAndQuery)
            Return MyBase.SendAsync(request, cancellationToken)
        End Function
    End Class


    ''' <summary>
    ''' Odesílá žádost o ověřovací email na zadanou emailovou adresu.
    ''' Provádí síťové volání na Edge Function 'email_verify_send'.
    ''' </summary>
    ''' <param name="Mail">Emailová adresa, na kterou se má odeslat ověřovací email.</param>
    ''' <param name="product">Volitelné ID produktu (výchozí hodnota je 1).</param>
    ''' <returns>Asynchronní úkol vracející objekt <see cref="VerifyResponse"/> s výsledkem operace.</returns>
    Public Async Function SendVerifyEmail(Mail As String, Optional product As Integer = 1) As Task(Of VerifyResponse)
        Try
            ' Headers on the shared client are cleared before each request, so no default header
            ' set elsewhere on client is sent with these calls.
            client.DefaultRequestHeaders.Clear()
            ' id_pc is read from Hlavni.MyLicence at the time of the call, so it must already be
            ' set when the e-mail is requested.
            Dim jsonContent = JsonConvert.SerializeObject(New With {
                .email = Mail,
                .id_product = product,
                .id_pc = Hlavni.MyLicence.id_computer
                })
            Dim content = New StringContent(jsonContent, Encoding.UTF8, "application/json")
            Dim response = Await client.PostAsync(MyEmailUrl, content)
            Dim responseBody = Await response.Content.ReadAsStringAsync()
            If Not response.IsSuccessStatusCode Then
                ' On an HTTP failure, error carries the raw response body. In the catch below, it
                ' carries the exception message instead.
                Return New VerifyResponse With {.status = "error", .error = responseBody, .token = Nothing}
            End If
            Return JsonConvert.DeserializeObject(Of VerifyResponse)(responseBody)
        Catch ex As Exception
            Return New VerifyResponse With {.status = "error", .error = ex.Message, .token = Nothing}
        End Try
    End Function

    ''' <summary>
    ''' Ověřuje token přijatý emailem na daný email.
    ''' Provádí síťové volání na Edge Function 'email_verify_check'.
    ''' </summary>
    ''' <param name="email">Emailová adresa, která se má ověřit.</param>
    ''' <param name="token">Ověřovací token.</param>
    ''' <returns>Asynchronní úkol vracející objekt <see cref="VerifyResponse"/> s výsledkem verifikace.</returns>
    Public Async Function VerifyEmailToken(email As String, token As String) As Task(Of VerifyResponse)
        Try
            client.DefaultRequestHeaders.Clear()
            Dim jsonContent = JsonConvert.SerializeObject(New With {
                .email = email,
                .token = token
            })
            Dim content = New StringContent(jsonContent, Encoding.UTF8, "application/json")
            Dim response = Await client.PostAsync(MyVerifyUrl, content)
            Dim responseBody = Await response.Content.ReadAsStringAsync()

            If Not response.IsSuccessStatusCode Then
                Return New VerifyResponse With {.status = "error", .error = responseBody, .token = Nothing}
            End If

            Return JsonConvert.DeserializeObject(Of VerifyResponse)(responseBody)

        Catch ex As Exception
            Return New VerifyResponse With {.status = "error", .error = ex.Message, .token = Nothing}
        End Try
    End Function

    ''' <summary>
    ''' Vytváří novou objednávku pro daný email.
    ''' Provádí síťové volání na Edge Function 'create_order_universal'.
    ''' </summary>
    ''' <param name="Mail">Emailová adresa, pro kterou se má vytvořit objednávka.</param>
    ''' <returns>Asynchronní úkol vracející objekt <see cref="VerifyResponse"/> s výsledkem požadavku na objednávku.</returns>
    Public Async Function CreateOrder(Mail As String) As Task(Of VerifyResponse)
        Try
            client.DefaultRequestHeaders.Clear()
            Dim jsonContent = JsonConvert.SerializeObject(New With {
            .email = Mail
        })
            Dim content = New StringContent(jsonContent, Encoding.UTF8, "application/json")

            Dim response = Await client.PostAsync(MyOrderUrl, content)
            Dim responseBody = Await response.Content.ReadAsStringAsync()

            If Not response.IsSuccessStatusCode Then
                Return New VerifyResponse With {
                .status = "error",
                .error = responseBody,
                .token = Nothing
            }
            End If

            Return JsonConvert.DeserializeObject(Of VerifyResponse)(responseBody)

        Catch ex As Exception
            Return New VerifyResponse With {
            .status = "error",
            .error = ex.Message,
            .token = Nothing
        }
        End Try
    End Function

    ''' <summary>
    ''' Aktualizuje fakturační údaje pro objednávku s daným identifikátorem.
    ''' Provádí síťové volání na Edge Function 'update_billing'.
    ''' </summary>
    ''' <param name="vs">Identifikátor objednávky (VS).</param>
    ''' <param name="billing_name">Jméno / fakturační název.</param>
    ''' <param name="billing_street">Ulice.</param>
    ''' <param name="billing_city">Město.</param>
    ''' <param name="billing_zip">PSČ.</param>
    ''' <param name="billing_country">Stát / kód země.</param>
    ''' <param name="billing_company">Firma (pro právnické osoby).</param>
    ''' <param name="billing_ico">IČO (pro firmy).</param>
    ''' <param name="billing_dic">DIČ (pro firmy).</param>
    ''' <returns>Asynchronní úkol vracející objekt <see cref="BillingResponse"/> s výsledkem úpravy fakturace.</returns>
    Public Async Function UpdateBilling(vs As String,
                                        billing_name As String,
                                        billing_street As String,
                                        billing_city As String,
                                        billing_zip As String,
                                        billing_country As String,
                                        billing_company As String,
                                        billing_ico As String,
                                        billing_dic As String) As Task(Of BillingResponse)
        Try
            client.DefaultRequestHeaders.Clear()

            Dim payload = New With {
                .vs = vs,
                .billing_name = billing_name,
                .billing_street = billing_street,
                .billing_city = billing_city,
                .billing_zip = billing_zip,
                .billing_country = billing_country,
                .billing_company = billing_company,
                .billing_ico = billing_ico,
                .billing_dic = billing_dic
            }

            Dim jsonContent = JsonConvert.SerializeObject(payload)

            Dim content = New StringContent(jsonContent, Encoding.UTF8, "application/json")
            Dim response = Await client.PostAsync(MyUpdateBillingUrl, content)
            Dim responseBody = Await response.Content.ReadAsStringAsync()

            If Not response.IsSuccessStatusCode Then
                Return New BillingResponse With {.status = "error"}
            End If

            ' Null arguments are still sent, as JSON null fields. On failure only status is set,
            ' and the server's error text is dropped.
            Return JsonConvert.DeserializeObject(Of BillingResponse)(responseBody)

        Catch ex As Exception
            Return New BillingResponse With {.status = "error"}
        End Try
    End Function

    ''' <summary>
    ''' Aktivuje zadané PC v databázi pro daného zákazníka a vrací licenční informace.
    ''' Provádí síťové volání na Edge Function 'activate_pc'.
    ''' </summary>
    ''' <param name="email">Emailová adresa zákazníka.</param>
    ''' <param name="idPC">Unikátní identifikátor (ID PC) k aktivaci.</param>
    ''' <returns>Asynchronní úkol vracející objekt <see cref="VerifyResponseLicence"/> s licenčními daty.</returns>
    Public Async Function ActivatePC(email As String, idPC As String) As Task(Of VerifyResponseLicence)
        Try
            client.DefaultRequestHeaders.Clear()
            Dim jsonContent = JsonConvert.SerializeObject(New With {
                .email = email,
                .id_pc = idPC
            })
            Dim content = New StringContent(jsonContent, Encoding.UTF8, "application/json")
            Dim response = Await client.PostAsync(MyActivateUrl, content)
            Dim responseBody = Await response.Content.ReadAsStringAsync()
            If Not response.IsSuccessStatusCode Then
                Return New VerifyResponseLicence With {.status = "error", .error = responseBody, .licence = Nothing}
            Else
                Dim live = JsonConvert.DeserializeObject(Of VerifyResponseLicence)(responseBody)
                ' The numeric id_product is cast onto Licence.LicenceList and stored in ko. A
                ' missing licence or an empty id_product throws here, and the catch turns that
                ' into an error response.
                live.licence.ko = CType(live.licence.id_product.Value, Licence.LicenceList)
                Return live
            End If
        Catch ex As Exception
            Return New VerifyResponseLicence With {.status = "error", .error = ex.Message, .licence = Nothing}
        End Try
    End Function

    ''' <summary>
    ''' Odesílá token PC na daný email pro účely přihlášení / přístupu.
    ''' Provádí síťové volání na Edge Function 'create_pc_token'.
    ''' </summary>
    ''' <param name="email">Emailová adresa, na kterou se má poslat token.</param>
    ''' <param name="idPc">Interní nebo externí ID PC.</param>
    ''' <returns>
    ''' Asynchronní úkol vracející <c>True</c>, pokud se token podařilo úspěšně odeslat,
    ''' jinak <c>False</c>.
    ''' </returns>
    Public Async Function SendPcTokenEmail(email As String, idPc As String) As Task(Of Boolean)
        Try
            client.DefaultRequestHeaders.Clear()
            Dim jsonContent = JsonConvert.SerializeObject(New With {
                .email = email,
                .id_pc = idPc
            })

            Dim content = New StringContent(jsonContent, Encoding.UTF8, "application/json")
            Dim response = Await client.PostAsync(MyLoginEmail, content)

            ' The body is read only after a success status, so a failed request never reads it.
            If Not response.IsSuccessStatusCode Then Return False

            Dim responseBody = Await response.Content.ReadAsStringAsync()
            ' Only the exact compact text "success":true counts. A body such as "success": true,
            ' with a space after the colon, returns False.
            If responseBody.Contains("""success"":true") Then Return True
        Catch
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Vrací seznam PC aktuálně spojených s daným tokenem.
    ''' Provádí síťové volání na Edge Function 'get_pc_list_by_token'.
    ''' </summary>
    ''' <param name="token">Token, podle kterého se má vyhledat seznam PC.</param>
    ''' <param name="email">Emailová adresa uživatele, pro kterého se žádá o seznam PC.</param>
    ''' <returns>
    ''' Asynchronní úkol vracející seznam <see cref="PcItem"/> nebo <c>Nothing</c> v případě chyby.
    ''' </returns>
    Public Async Function GetPcListByToken(token As String, email As String) As Task(Of List(Of PcItem))
        Try
            client.DefaultRequestHeaders.Clear()

            Dim jsonContent = JsonConvert.SerializeObject(New With {
                .token = token,
                .email = email
            })

            Dim content = New StringContent(jsonContent, Encoding.UTF8, "application/json")
            Dim response = Await client.PostAsync(MyGetPCs, content)
            Dim responseBody = Await response.Content.ReadAsStringAsync()

            If Not response.IsSuccessStatusCode Then
                Return Nothing
            End If

            Dim responseJson = JObject.Parse(responseBody)

            ' Ošetření default odpovědi
            If responseJson("error") IsNot Nothing Then
                Return Nothing
            End If

            Dim listOfPcs = New List(Of PcItem)
            ' A missing pcs key throws, and the call returns Nothing. An empty array returns an
            ' empty list, so Nothing means failure and an empty list means no computers.
            For Each pc In responseJson("pcs")
                ' One malformed entry (a missing field, or a date or flag that does not parse)
                ' discards the whole list and returns Nothing.
                listOfPcs.Add(New PcItem With {
                .id_pc = pc("id_pc").ToString(),
                .created_at = DateTime.Parse(pc("created_at").ToString()),
                .retired = Boolean.Parse(pc("retired").ToString())
            })
            Next

            Return listOfPcs
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Stáhne zadané PC ze seznamu PC daného uživatele / tokenu.
    ''' Provádí síťové volání na Edge Function 'retire_pc_by_token'.
    ''' </summary>
    ''' <param name="token">Token používaný pro ověření operace.</param>
    ''' <param name="email">Emailová adresa uživatele.</param>
    ''' <param name="idPc">ID PC, které má být stažené (vyřazené).</param>
    ''' <returns>
    ''' Asynchronní úkol vracející <c>True</c>, pokud operace proběhla v pořádku,
    ''' jinak <c>False</c>.
    ''' </returns>
    Public Async Function RetirePcByToken(token As String, email As String, idPc As String) As Task(Of Boolean)
        Try
            client.DefaultRequestHeaders.Clear()
            Dim jsonContent = JsonConvert.SerializeObject(New With {
                .token = token,
                .email = email,
                .id_pc = idPc
            })

            Dim content = New StringContent(jsonContent, Encoding.UTF8, "application/json")
            Dim response = Await client.PostAsync(MyRetirePc, content)
            Dim responseBody = Await response.Content.ReadAsStringAsync()

            ' Any non-success HTTP status gives the same False as a refused retire, so callers
            ' cannot tell the two apart.
            If Not response.IsSuccessStatusCode Then Return False

            Dim responseJson = JObject.Parse(responseBody)

            ' The error key is checked first. True needs status to be exactly "ok", compared
            ' case-sensitively.
            If responseJson("error") IsNot Nothing Then Return False

            If responseJson("status") IsNot Nothing AndAlso responseJson("status").ToString() = "ok" Then
                Return True
            End If

            Return False
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Načte aktuální ceník produktů z API.
    ''' Provádí síťové volání na Edge Function 'get_prices'.
    ''' </summary>
    ''' <returns>Asynchronní úkol vracející seznam <see cref="PriceList"/> nebo <c>Nothing</c> v případě chyby.</returns>
    Public Async Function GetPrices() As Task(Of List(Of PriceList))
        Try
            client.DefaultRequestHeaders.Clear()

            ' This is the only endpoint called with GET, with no request body.
            Dim response = Await client.GetAsync(MyGetPricesUrl)
            Dim responseBody = Await response.Content.ReadAsStringAsync()
            If Not response.IsSuccessStatusCode Then Return Nothing
            ' Parsování JSON odpovědi
            Dim jsonArray = JArray.Parse(responseBody)
            ' Vytvoření seznamu ceníků
            Dim priceList = New List(Of PriceList)
            ' The server field note becomes nazev. Any item without id, note or price makes the
            ' whole call return Nothing rather than a partial list.
            For Each item In jsonArray
                priceList.Add(New PriceList With {
                    .id = CInt(item("id")),
                    .nazev = item("note").ToString(),
                    .price = CDec(item("price"))
                })
            Next

            Return priceList
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Zjišťuje stav PC konkrétního zákazníka.
    ''' Provádí síťové volání na Edge Function 'get_pc_status'.
    ''' </summary>
    ''' <param name="idPc">ID PC, u kterého se má získat aktuální stav (např. stažené / aktivní).</param>
    ''' <returns>
    ''' Asynchronní úkol vracející <c>True</c>, pokud je PC stažené (retired), jinak <c>False</c>.
    ''' </returns>
    Public Async Function GetPcStatus(idPc As String) As Task(Of Boolean)
        Try
            client.DefaultRequestHeaders.Clear()
            Dim jsonContent = JsonConvert.SerializeObject(New With {
                .id_pc = idPc
            })

            Dim content = New StringContent(jsonContent, Encoding.UTF8, "application/json")
            Dim response = Await client.PostAsync(MyGetPcStatus, content)

            ' A failed request, a missing retired field and a thrown exception all return False,
            ' the same value as "not retired".
            If Not response.IsSuccessStatusCode Then Return False

            Dim responseBody = Await response.Content.ReadAsStringAsync()
            Dim jsonResponse = JObject.Parse(responseBody)

            ' Kontrola, zda existuje pole retired
            If jsonResponse("retired") IsNot Nothing Then
                ' A retired field that is present but JSON null counts as retired. Only an absent
                ' field gives False without reading its value.
                If jsonResponse("retired").Type = JTokenType.Null Then
                    Return True ' PC je retired
                End If
                ' CBool accepts a JSON boolean. A string or other type that cannot convert throws
                ' and falls into the catch.
                Return CBool(jsonResponse("retired"))
            End If

            ' Pokud pole retired neexistuje, vrátí false
            Return False
        Catch
            ' Nejprve ošetříme chyby připojení
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Zjistí aktuální verzi z webu.
    ''' </summary>
    Public Async Function ZiskejVerziAsync() As Task(Of String)
        Dim returnVerze As String
        Try
            client.DefaultRequestHeaders.Clear()
            ' The version is fetched from a fixed address, separate from the function endpoints
            ' above.
            Dim response = Await client.GetAsync("https://updates.example/downloads/version.txt")
            Dim responseBody = Await response.Content.ReadAsStringAsync()

            If Not response.IsSuccessStatusCode Then
                returnVerze = Nothing
            Else
                ' The body is returned trimmed of surrounding whitespace and newlines, with no
                ' check of its format. Nothing means the fetch failed.
                returnVerze = responseBody.Trim
            End If
        Catch
            returnVerze = Nothing
        End Try
        Return returnVerze
    End Function

End Module
