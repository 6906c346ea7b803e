' STAND-IN for the access-control event server that PROSEventClient talks to. The real server is a
' host that commands door controllers and is not part of this project; this plain console program
' lets the client and the demo run. It serves the tables in ServerData.xml, keeps the device states
' in them, applies door and output commands, sends beacons, and takes typed commands on standard
' input ("help" lists them). Start: mono EventServer.exe [port]   (default 54321, loopback only)
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module EventServer

    Private ReadOnly dsPodatoci As New DataSet
    Private ReadOnly listSesii As New List(Of Sesija)
    Private ReadOnly rndKluc As New Random
    Private blnBeacons As Boolean = True
    ' A controller's devices: their table, the prefix of their names and the column with their number.
    Private ReadOnly arrDeca(,) As String = {{"Readeri", "R", "Reader"}, {"Vrati", "D", "Door"}, {"FI", "I", "FI"}, {"FO", "O", "FO"}}
    ' Carried by every beacon; 8 or more tells the client that the server runs.
    Private intSostojba As Integer = 8

    Private Const strPomos As String =
        "event CODE CONTROLLER [DOOR] [READER] [USER] [CARD] [INPUT] [OUTPUT]   hardware event" & vbLf &
        "portal add ID NAME | portal delete|online|offline ID" & vbLf &
        "controller add ID PORTAL NAME | controller change ID NAME | controller delete|online|offline ID" & vbLf &
        "door|reader|input|output change ID NAME" & vbLf &
        "user|department add|change ID NAME | user|department delete ID" & vbLf &
        "operator change ID NAME | operator delete ID" & vbLf &
        "offline | online        server-offline notice, and back" & vbLf &
        "85 | 86                 server is / is not pulling for events" & vbLf &
        "beacons pause|resume" & vbLf &
        "quit"

    Private Class Sesija
        Public streamEvents As NetworkStream
        Public streamLargeData As NetworkStream
        Public arrKluc(15) As Byte

        Public Sub Isprati(ByVal listPoraka As List(Of Byte), ByVal arrSoKluc() As Byte)
            Dim arrRamka() As Byte = fnSostaviPorak(listPoraka, arrSoKluc).ToArray
            SyncLock Me
                streamEvents.Write(arrRamka, 0, arrRamka.Length)
            End SyncLock
        End Sub
    End Class

    Sub Main(ByVal args() As String)
        Dim intPort As Integer = If(args.Length > 0, CInt(args(0)), 54321)
        dsPodatoci.ReadXml(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ServerData.xml"))
        Dim listener As New TcpListener(IPAddress.Loopback, intPort)
        listener.Start()
        Console.WriteLine("Event server stand-in listening on 127.0.0.1:" & intPort & " (type help)")

        Pozadi(Sub()
                   Do
                       Dim tcp As TcpClient = listener.AcceptTcpClient
                       Pozadi(Sub() subSesija(tcp))
                   Loop
               End Sub)
        Pozadi(Sub()
                   Do
                       Thread.Sleep(5000)
                       If blnBeacons Then subIsprati(Poraka(enumServerZaKlientOdTipInfo.GlobalTypeCode, enumServerZaKlientOdTipInfo.Beacon, intSostojba))
                   Loop
               End Sub)

        Dim strRed As String = Console.ReadLine
        Do While strRed IsNot Nothing
            Try
                SyncLock dsPodatoci
                    subKomanda(strRed.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries))
                End SyncLock
            Catch ex As Exception
                Console.WriteLine("error: " & ex.Message)
            End Try
            strRed = Console.ReadLine
        Loop
        ' Without standard input it goes on serving until it is stopped.
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Private Sub Pozadi(ByVal subRabota As ThreadStart)
        Dim t As New Thread(subRabota)
        t.IsBackground = True
        t.Start()
    End Sub

    ''' <summary>
    ''' Builds a payload: Integers go as Int32, byte arrays as they are, anything else as one byte.
    ''' </summary>
    Private Function Poraka(ByVal ParamArray arrDelovi() As Object) As List(Of Byte)
        Dim listPoraka As New List(Of Byte)
        For Each objDel As Object In arrDelovi
            If TypeOf objDel Is Byte() Then
                listPoraka.AddRange(CType(objDel, Byte()))
            ElseIf TypeOf objDel Is Integer Then
                listPoraka.AddRange(BitConverter.GetBytes(CInt(objDel)))
            Else
                listPoraka.Add(CByte(objDel))
            End If
        Next
        Return listPoraka
    End Function

    Private Sub subIsprati(ByVal listPoraka As List(Of Byte))
        SyncLock listSesii
            For Each s As Sesija In listSesii
                Try
                    s.Isprati(listPoraka, s.arrKluc)
                Catch ex As Exception
                End Try
            Next
        End SyncLock
    End Sub

#Region " Sessions "

    Private Sub subSesija(ByVal tcp As TcpClient)
        Dim s As New Sesija With {.streamEvents = tcp.GetStream}
        Try
            If fnNajava(s, fnOdpakuvaj(fnCitajRamka(s.streamEvents), CardNumber)) Then
                Dim blnDalje As Boolean = True
                Do While blnDalje
                    Dim arrPoraka() As Byte = fnOdpakuvaj(fnCitajRamka(s.streamEvents), s.arrKluc)
                    SyncLock dsPodatoci
                        blnDalje = fnObraboti(s, arrPoraka)
                    End SyncLock
                Loop
            End If
        Catch ex As Exception
            ' The client closed the connection.
        End Try
        SyncLock listSesii
            listSesii.Remove(s)
        End SyncLock
        tcp.Close()
        If s.streamLargeData IsNot Nothing Then s.streamLargeData.Close()
        Console.WriteLine("session closed")
    End Sub

    Private Function fnCitajRamka(ByVal stream As Stream) As Byte()
        Dim intBajt As Integer
        Do
            intBajt = stream.ReadByte
            If intBajt = -1 Then Throw New EndOfStreamException
        Loop Until intBajt = enumPocetniChar.Poraka
        Dim arrPoraka() As Byte = fnCitaj(stream, BitConverter.ToInt32(fnCitaj(stream, 4), 0))
        If stream.ReadByte <> enumPocetniChar.KrajnaPoraka Then Throw New InvalidDataException("frame without end byte")
        Return arrPoraka
    End Function

    Private Function fnCitaj(ByVal stream As Stream, ByVal intBroj As Integer) As Byte()
        Dim arr(intBroj - 1) As Byte
        Dim intProcitani As Integer = 0
        Do While intProcitani < intBroj
            Dim intDel As Integer = stream.Read(arr, intProcitani, intBroj - intProcitani)
            If intDel = 0 Then Throw New EndOfStreamException
            intProcitani += intDel
        Loop
        Return arr
    End Function

    ''' <summary>
    ''' The login request: kontrola, daliSte, then user name, password and computer name, each
    ''' after a one-byte length. A good login gets the greeting with a fresh key and the port of a
    ''' bulk-data listener opened for this session alone.
    ''' </summary>
    Private Function fnNajava(ByVal s As Sesija, ByVal arr() As Byte) As Boolean
        Dim strDelovi(2) As String
        Dim i As Integer = 2
        For k As Integer = 0 To 2
            strDelovi(k) = Text.Encoding.UTF8.GetString(arr, i + 1, arr(i))
            i += arr(i) + 1
        Next
        Dim rowOperator As DataRow = dsPodatoci.Tables("Operatori").Rows.Cast(Of DataRow).FirstOrDefault(
            Function(r) r("Name").ToString = strDelovi(0) AndAlso r("Password").ToString = strDelovi(1))
        If arr(0) <> enumPocetniChar.kontrola OrElse arr(1) <> enumPorakaOdEvvavio.daliSte OrElse rowOperator Is Nothing Then
            Console.WriteLine("login refused for " & strDelovi(0))
            s.Isprati(Poraka(CByte(0), enumPorakaOdServer.GreskaBadPasswordUsername), CardNumber)
            Return False
        End If

        rndKluc.NextBytes(s.arrKluc)
        Dim listenerLargeData As New TcpListener(IPAddress.Loopback, 0)
        listenerLargeData.Start()
        Pozadi(Sub()
                   s.streamLargeData = listenerLargeData.AcceptTcpClient.GetStream
                   listenerLargeData.Stop()
               End Sub)
        Dim arrTipovi() As Byte = Text.Encoding.UTF8.GetBytes(String.Join("|", dsPodatoci.Tables("ControllerTypes").Rows.Cast(Of DataRow).Select(Function(r) r("RedBr").ToString & "|" & r("Name").ToString)))
        ' Server version 4.7.0.1, whose 480-byte block comes before the controller types.
        s.Isprati(Poraka(CByte(0), enumPorakaOdServer.PozdravnaPoraka, s.arrKluc, CType(listenerLargeData.LocalEndpoint, IPEndPoint).Port,
                         New Byte() {4, 7, 0, 1}, New Byte(479) {}, arrTipovi.Length, arrTipovi), CardNumber)
        SyncLock listSesii
            listSesii.Add(s)
        End SyncLock
        Console.WriteLine("operator " & strDelovi(0) & " logged in from " & strDelovi(2))
        Return True
    End Function

    ''' <summary>
    ''' Returns False on logout.
    ''' </summary>
    Private Function fnObraboti(ByVal s As Sesija, ByVal arr() As Byte) As Boolean
        Select Case arr(0)
            Case enumPocetniChar.kontrola
                If arr(1) = enumPorakaOdEvvavio.Odjava Then
                    Console.WriteLine("logout")
                    Return False
                End If
            Case enumPocetniChar.Baraj
                subIspratiTabela(s, arr(1))
            Case enumPocetniChar.WebEventPort
                If arr(1) = enumPorakaKlientaZaEvento.ComntrollerOnlineStatus Then
                    s.Isprati(fnSostojbi(), s.arrKluc)
                    Console.WriteLine("device states sent")
                End If
            Case enumTipNaUredFrmMapa.Door, enumTipNaUredFrmMapa.FO
                subKomandaNaUred(arr(0), arr(1), BitConverter.ToInt32(arr, 2))
        End Select
        Return True
    End Function

    ''' <summary>
    ''' A table goes on the bulk-data channel; the Int32 after its type is the last index of the
    ''' table data, which is how the client reads it.
    ''' </summary>
    Private Sub subIspratiTabela(ByVal s As Sesija, ByVal bytTip As Byte)
        Dim strTabela As String = [Enum].GetName(GetType(enumTipNaTabela), bytTip)
        Dim arrTabela() As Byte = fnSpakuvaj(dsPodatoci.Tables(strTabela))
        Dim arrRamka() As Byte = fnSostaviPorak(Poraka(enumServerZaPodatoci.VcitajPodatoci, bytTip, arrTabela.Length - 1, arrTabela), s.arrKluc).ToArray
        For i As Integer = 1 To 50
            If s.streamLargeData IsNot Nothing Then Exit For
            Thread.Sleep(100)
        Next
        s.streamLargeData.Write(arrRamka, 0, arrRamka.Length)
        Console.WriteLine("table " & strTabela & " sent")
    End Sub

    ''' <summary>
    ''' A table or one row travels as a table's XML with schema, GZip-compressed, without the
    ''' operators' passwords.
    ''' </summary>
    Private Function fnSpakuvaj(ByVal dtTabela As DataTable) As Byte()
        Dim dtKopija As DataTable = dtTabela.Copy
        If dtKopija.Columns.Contains("Password") Then dtKopija.Columns.Remove("Password")
        Dim ms As New MemoryStream
        Using gzStream As New GZipStream(ms, CompressionMode.Compress)
            dtKopija.WriteXml(gzStream, XmlWriteMode.WriteSchema)
        End Using
        Return ms.ToArray
    End Function

    Private Function fnSpakuvaj(ByVal row As DataRow) As Byte()
        Dim dtRed As DataTable = row.Table.Clone
        dtRed.ImportRow(row)
        Return fnSpakuvaj(dtRed)
    End Function

    ''' <summary>
    ''' The state snapshot: portals, controllers, doors, inputs and outputs, each as a count and
    ''' then ID and status records, and an empty last section.
    ''' </summary>
    Private Function fnSostojbi() As List(Of Byte)
        Dim listPoraka As List(Of Byte) = Poraka(enumServerZaKlientOdTipInfo.Portali, CByte(34))
        For Each strTabela As String In {"Portali", "Controleri", "Vrati", "FI", "FO"}
            Dim dtTabela As DataTable = dsPodatoci.Tables(strTabela)
            listPoraka.AddRange(BitConverter.GetBytes(dtTabela.Rows.Count))
            For Each row As DataRow In dtTabela.Rows
                listPoraka.AddRange(BitConverter.GetBytes(CInt(row("RedBr"))))
                If strTabela = "Vrati" Then
                    listPoraka.AddRange({CByte(row("DoorStatus")), CByte(row("LockStatus")), CByte(row("Alarm"))})
                Else
                    listPoraka.Add(CByte(row("Status")))
                End If
            Next
        Next
        listPoraka.AddRange(BitConverter.GetBytes(0))
        Return listPoraka
    End Function

#End Region

#Region " Devices and events "

    ''' <summary>
    ''' Door 12 Release (unlocked for the door's LockTime), 13 Block, 14 Unblock; output 15
    ''' Activate (on for the output's Vreme), 16 Enable, 17 Disable, 102 Turn ON, 103 Turn OFF.
    ''' Each becomes the hardware event that sets the new state.
    ''' </summary>
    Private Sub subKomandaNaUred(ByVal bytTip As Byte, ByVal bytKomanda As Byte, ByVal intUred As Integer)
        Dim blnVrata As Boolean = (bytTip = enumTipNaUredFrmMapa.Door)
        Dim row As DataRow = dsPodatoci.Tables(If(blnVrata, "Vrati", "FO")).Rows.Find(intUred)
        If row Is Nothing Then Exit Sub
        Console.WriteLine(If(blnVrata, "door ", "output ") & intUred & " command " & bytKomanda)
        Dim intKontroler As Integer = row("Controller")
        Dim intVrata As Integer = If(blnVrata, intUred, 0)
        Dim intIzlez As Integer = If(blnVrata, 0, intUred)
        Dim bytNastan, bytPotoa As Byte
        Select Case bytKomanda
            Case 12 : bytNastan = 138 : bytPotoa = 137
            Case 13 : bytNastan = 136
            Case 14 : bytNastan = 137
            Case 15 : bytNastan = 141 : bytPotoa = 140
            Case 16 : bytNastan = 143
            Case 17 : bytNastan = 142
            Case 102 : bytNastan = 139
            Case 103 : bytNastan = 140
            Case Else : Exit Sub
        End Select
        subNastan(bytNastan, intKontroler, intVrata, 0, 0, 0, 0, intIzlez)
        If bytPotoa <> 0 Then
            Dim intSekundi As Integer = row(If(blnVrata, "LockTime", "Vreme"))
            Pozadi(Sub()
                       Thread.Sleep(intSekundi * 1000)
                       SyncLock dsPodatoci
                           subNastan(bytPotoa, intKontroler, intVrata, 0, 0, 0, 0, intIzlez)
                       End SyncLock
                   End Sub)
        End If
    End Sub

    Private Sub Postavi(ByVal row As DataRow, ByVal strKolona As String, ByVal bytVrednost As Byte)
        If row IsNot Nothing Then row(strKolona) = bytVrednost
    End Sub

    ''' <summary>
    ''' Applies the event to the stored states, then sends the event record: date and time from
    ''' byte 1, controller at 7, user at 11, code at 15, door at 16, card at 20, reader at 24, input
    ''' at 28, output at 32, events left at 36, the date again at 40 and the portal at 46.
    ''' </summary>
    Private Sub subNastan(ByVal bytKod As Byte, ByVal intKontroler As Integer, ByVal intVrata As Integer, ByVal intCitac As Integer,
                          ByVal intKorisnik As Integer, ByVal uintKartica As UInteger, ByVal intVlez As Integer, ByVal intIzlez As Integer)
        Dim rowKontroler As DataRow = dsPodatoci.Tables("Controleri").Rows.Find(intKontroler)
        If rowKontroler Is Nothing Then Throw New ArgumentException("no controller " & intKontroler)
        Dim rowVrata As DataRow = dsPodatoci.Tables("Vrati").Rows.Find(intVrata)
        Dim rowVlez As DataRow = dsPodatoci.Tables("FI").Rows.Find(intVlez)
        Dim rowIzlez As DataRow = dsPodatoci.Tables("FO").Rows.Find(intIzlez)
        Select Case bytKod
            Case 128 : Postavi(rowVrata, "DoorStatus", enumDoorStatuses.DoorOpened)
            Case 129 To 131
                Postavi(rowVrata, "DoorStatus", enumDoorStatuses.DoorOpened)
                Postavi(rowVrata, "Alarm", {enumDoorAlarmStatuses.Deny, enumDoorAlarmStatuses.ExternAlarm, enumDoorAlarmStatuses.ForceAlarm}(bytKod - 129))
            Case 133
                Postavi(rowVrata, "DoorStatus", enumDoorStatuses.DoorClosed)
                Postavi(rowVrata, "Alarm", enumDoorAlarmStatuses.NoAlarm)
            Case 40 To 50, 132, 136, 151, 152 : Postavi(rowVrata, "LockStatus", enumDoorLockStatuses.LockedByApp)
            Case 137, 154 : Postavi(rowVrata, "LockStatus", enumDoorLockStatuses.NotLocked)
            Case 138, 150, 153 : Postavi(rowVrata, "LockStatus", enumDoorLockStatuses.Unlock)
            Case 134, 135 : Postavi(rowVlez, "Status", bytKod - 133)
            Case 139, 141 : Postavi(rowIzlez, "Status", enumStatusiNaInputOutput.FOON)
            Case 140, 143, 149 : Postavi(rowIzlez, "Status", enumStatusiNaInputOutput.FOOFF)
            Case 142 : Postavi(rowIzlez, "Status", enumStatusiNaInputOutput.FOOCT)
            Case 205 ' the controller's fire input; bit 0 of the reader field says fault on or off
                Postavi(dsPodatoci.Tables("FI").Select("Controller = " & intKontroler & " AND Fire = True").FirstOrDefault, "Status",
                        If((intCitac And 1) = 1, enumStatusiNaInputOutput.FIFaultOn, enumStatusiNaInputOutput.FIFaultOff))
        End Select
        Dim dtSega As Date = Now
        Dim arrVreme() As Byte = {CByte(dtSega.Year - 2000), CByte(dtSega.Month), CByte(dtSega.Day), CByte(dtSega.Hour), CByte(dtSega.Minute), CByte(dtSega.Second)}
        subIsprati(Poraka(enumServerZaKlientOdTipInfo.HardwareEvents, arrVreme, intKontroler, intKorisnik, bytKod, intVrata, BitConverter.GetBytes(uintKartica),
                          intCitac, intVlez, intIzlez, BitConverter.GetBytes(CUShort(0)), CByte(0), CByte(0), arrVreme, CInt(rowKontroler("Portal"))))
        Console.WriteLine("event " & bytKod & " sent")
    End Sub

#End Region

#Region " Typed commands "

    Private Sub subKomanda(ByVal arrZborovi() As String)
        If arrZborovi.Length = 0 Then Exit Sub
        Dim intArg = Function(i As Integer) If(arrZborovi.Length > i, CInt(arrZborovi(i)), 0)
        Select Case arrZborovi(0).ToLower
            Case "help"
                Console.WriteLine(strPomos)
            Case "event"
                subNastan(CByte(arrZborovi(1)), intArg(2), intArg(3), intArg(4), intArg(5), If(arrZborovi.Length > 6, CUInt(arrZborovi(6)), 0UI), intArg(7), intArg(8))
            Case "offline", "online"
                intSostojba = If(arrZborovi(0) = "online", 8, 0)
                subIsprati(Poraka(enumServerZaKlientOdTipInfo.GlobalTypeCode,
                                  If(intSostojba = 0, enumServerZaKlientOdTipInfo.GreskaServerOffline, enumServerZaKlientOdTipInfo.Beacon), intSostojba))
            Case "85", "86"
                subIsprati(Poraka(enumServerZaKlientOdTipInfo.HardwareCommands, CByte(arrZborovi(0))))
            Case "beacons"
                blnBeacons = (arrZborovi(1) = "resume")
            Case "quit"
                Environment.Exit(0)
            Case Else
                subPromena(arrZborovi)
        End Select
        Console.WriteLine("ok")
    End Sub

    ''' <summary>
    ''' The table and the message category of each kind that the commands name.
    ''' </summary>
    Private Function fnVid(ByVal strVid As String, ByRef bytKategorija As Byte) As DataTable
        Dim arrVidovi() As String = {"portal", "controller", "door", "reader", "input", "output", "user", "department", "operator"}
        Dim arrTabeli() As String = {"Portali", "Controleri", "Vrati", "Readeri", "FI", "FO", "Useri", "Oddeluvanja", "Operatori"}
        Dim arrKategorii() As Byte = {enumServerZaKlientOdTipInfo.Portali, enumServerZaKlientOdTipInfo.Controleri, enumServerZaKlientOdTipInfo.Vrati,
                                      enumServerZaKlientOdTipInfo.Readeri, enumServerZaKlientOdTipInfo.FI, enumServerZaKlientOdTipInfo.FO,
                                      enumServerZaKlientOdTipInfo.Useri, enumServerZaKlientOdTipInfo.Oddelenija, enumServerZaKlientOdTipInfo.Operatori}
        Dim i As Integer = Array.IndexOf(arrVidovi, strVid)
        If i < 0 Then Throw New ArgumentException("unknown command, type help")
        bytKategorija = arrKategorii(i)
        Return dsPodatoci.Tables(arrTabeli(i))
    End Function

    ''' <summary>
    ''' A new row takes the first row's values as its settings, then its own ID and name.
    ''' </summary>
    Private Function fnNovRed(ByVal dtTabela As DataTable, ByVal intRedBr As Integer, ByVal strIme As String) As DataRow
        Dim row As DataRow = dtTabela.NewRow
        If dtTabela.Rows.Count > 0 Then row.ItemArray = dtTabela.Rows(0).ItemArray
        row("RedBr") = intRedBr
        row("Name") = strIme
        dtTabela.Rows.Add(row)
        Return row
    End Function

    ''' <summary>
    ''' KIND add|change|delete|online|offline ID [...]: changes the server's table, then tells the
    ''' clients: add and change send the row (its size at 6..7, the row from 8), delete the ID at
    ''' 6..9, online and offline the ID at 2..5.
    ''' </summary>
    Private Sub subPromena(ByVal arrZborovi() As String)
        Dim bytKategorija As Byte
        Dim dtTabela As DataTable = fnVid(arrZborovi(0).ToLower, bytKategorija)
        Dim strAkcija As String = arrZborovi(1).ToLower
        Dim intRedBr As Integer = CInt(arrZborovi(2))
        Dim strIme As String = String.Join(" ", arrZborovi.Skip(3))
        Dim row As DataRow = dtTabela.Rows.Find(intRedBr)
        If (row Is Nothing) <> (strAkcija = "add") Then Throw New ArgumentException(arrZborovi(0) & " " & intRedBr & If(row Is Nothing, " not found", " exists"))
        Select Case strAkcija
            Case "add"
                Select Case dtTabela.TableName
                    Case "Portali"
                        row = fnNovRed(dtTabela, intRedBr, strIme)
                        Dim arrIme() As Byte = Text.Encoding.UTF8.GetBytes(strIme)
                        subIsprati(Poraka(bytKategorija, enumBrisiEditAdd.Add, 0, intRedBr, New Byte(9) {}, CByte(arrIme.Length), arrIme))
                    Case "Controleri"
                        subDodajKontroler(intRedBr, CInt(arrZborovi(3)), String.Join(" ", arrZborovi.Skip(4)))
                    Case Else
                        subIspratiRed(bytKategorija, enumBrisiEditAdd.Add, fnNovRed(dtTabela, intRedBr, strIme))
                End Select
            Case "change"
                row("Name") = strIme
                subIspratiRed(bytKategorija, enumBrisiEditAdd.Edit, row)
            Case "delete"
                If dtTabela.TableName = "Controleri" Then
                    For d As Integer = 0 To arrDeca.GetUpperBound(0)
                        For Each rowDete As DataRow In dsPodatoci.Tables(arrDeca(d, 0)).Select("Controller = " & intRedBr)
                            rowDete.Table.Rows.Remove(rowDete)
                        Next
                    Next
                End If
                dtTabela.Rows.Remove(row)
                subIsprati(Poraka(bytKategorija, enumBrisiEditAdd.Delete, 0, intRedBr))
            Case "online", "offline"
                ' Portals 32 online / 33 offline, controllers 30 / 31.
                Dim bytStatus As Byte = If(dtTabela.TableName = "Portali", 32, 30) + If(strAkcija = "offline", 1, 0)
                row("Status") = bytStatus
                subIsprati(Poraka(bytKategorija, bytStatus, intRedBr))
            Case Else
                Throw New ArgumentException("unknown command, type help")
        End Select
    End Sub

    Private Sub subIspratiRed(ByVal bytKategorija As Byte, ByVal bytPodtip As Byte, ByVal row As DataRow)
        Dim arrRed() As Byte = fnSpakuvaj(row)
        subIsprati(Poraka(bytKategorija, bytPodtip, 0, BitConverter.GetBytes(CUShort(arrRed.Length)), arrRed))
    End Sub

    ''' <summary>
    ''' A controller of type 1 comes with 2 readers, 2 doors, 2 inputs and 2 outputs under new IDs.
    ''' The message carries those IDs from 6, the row size at 38..39 and the controller row from 40.
    ''' </summary>
    Private Sub subDodajKontroler(ByVal intRedBr As Integer, ByVal intPortal As Integer, ByVal strIme As String)
        Dim rowPortal As DataRow = dsPodatoci.Tables("Portali").Rows.Find(intPortal)
        If rowPortal Is Nothing Then Throw New ArgumentException("portal " & intPortal & " not found")
        Dim intSerial As Integer = 1000 + intRedBr
        Dim rowKontroler As DataRow = fnNovRed(dsPodatoci.Tables("Controleri"), intRedBr, strIme)
        rowKontroler("Portal") = intPortal
        rowKontroler("PortalName") = rowPortal("Name")
        rowKontroler("Serial") = intSerial
        Dim listIDs As New List(Of Byte)
        For d As Integer = 0 To arrDeca.GetUpperBound(0)
            Dim dtDete As DataTable = dsPodatoci.Tables(arrDeca(d, 0))
            For n As Integer = 1 To 2
                Dim intNovo As Integer = CInt(dtDete.Compute("MAX(RedBr)", "")) + 1
                Dim rowDete As DataRow = fnNovRed(dtDete, intNovo, arrDeca(d, 1) & n & " - " & intSerial)
                rowDete("Controller") = intRedBr
                rowDete(arrDeca(d, 2)) = n
                ' Reader n is tied to door n.
                If dtDete.TableName = "Readeri" Then rowDete("Door") = n
                listIDs.AddRange(BitConverter.GetBytes(intNovo))
            Next
        Next
        Dim arrRed() As Byte = fnSpakuvaj(rowKontroler)
        subIsprati(Poraka(enumServerZaKlientOdTipInfo.Controleri, enumBrisiEditAdd.Add, 0, listIDs.ToArray, BitConverter.GetBytes(CUShort(arrRed.Length)), arrRed))
    End Sub

#End Region

End Module
