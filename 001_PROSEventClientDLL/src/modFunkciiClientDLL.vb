Imports System.IO
Imports System.IO.Compression

''' <summary>
''' Framing of the messages and reading of the tables and rows that the server sends.
''' </summary>
Public Module modFunkciiClientDLL

    ''' <summary>
    ''' Frames a message: start byte Poraka, the payload length as an Int32, the payload wrapped
    ''' with the 16-byte key, then KrajnaPoraka. The wrapping keeps the length.
    ''' </summary>
    Public Function fnSostaviPorak(ByVal listPoraka As List(Of Byte), ByVal arrKluc() As Byte) As List(Of Byte)
        ' The wrapping is its own inverse, so unwrapping the plain payload wraps it.
        Dim arrZavitkana() As Byte = fnOdpakuvaj(listPoraka.ToArray, arrKluc)
        Dim listRamka As New List(Of Byte)(arrZavitkana.Length + 6)
        listRamka.Add(enumPocetniChar.Poraka)
        listRamka.AddRange(BitConverter.GetBytes(arrZavitkana.Length))
        listRamka.AddRange(arrZavitkana)
        listRamka.Add(enumPocetniChar.KrajnaPoraka)
        Return listRamka
    End Function

    ''' <summary>
    ''' Unwraps a payload: byte i is combined with key byte i mod 16.
    ''' </summary>
    Public Function fnOdpakuvaj(ByVal arrPoraka() As Byte, ByVal arrKluc() As Byte) As Byte()
        Dim arrRezultat(arrPoraka.Length - 1) As Byte
        For i As Integer = 0 To arrPoraka.Length - 1
            arrRezultat(i) = arrPoraka(i) Xor arrKluc(i Mod arrKluc.Length)
        Next
        Return arrRezultat
    End Function

    ''' <summary>
    ''' A table travels as its own XML with schema, so its primary key comes with it, compressed
    ''' with GZip. Returns Nothing when the data can't be read.
    ''' </summary>
    Public Function fnDeSerializeAndDeCompressDATATABLE(ByVal arrData() As Byte) As DataTable
        Try
            Using gzStream As New GZipStream(New MemoryStream(arrData), CompressionMode.Decompress)
                Dim dtTabela As New DataTable
                dtTabela.ReadXml(gzStream)
                Return dtTabela
            End Using
        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & " modFunkciiClientDLL/fnDeSerializeAndDeCompressDATATABLE-Exception:" & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' A row travels as a one-row table. It comes back as a new detached row of dtTabela; columns
    ''' the sender left empty stay DBNull.
    ''' </summary>
    Public Function fnDeSerializeAndDeCompressDATAROW(ByVal arrData() As Byte, ByVal dtTabela As DataTable) As DataRow
        Dim dtRed As DataTable = fnDeSerializeAndDeCompressDATATABLE(arrData)
        If dtRed Is Nothing OrElse dtRed.Rows.Count = 0 Then
            Return Nothing
        End If
        Dim rowNov As DataRow = dtTabela.NewRow
        For Each col As DataColumn In dtRed.Columns
            If dtTabela.Columns.Contains(col.ColumnName) AndAlso Not IsDBNull(dtRed.Rows(0)(col)) Then
                rowNov(col.ColumnName) = dtRed.Rows(0)(col)
            End If
        Next
        Return rowNov
    End Function

    ''' <summary>
    ''' Copies into rowStored each non-null value of rowIncoming that differs from it, and says
    ''' whether anything changed.
    ''' </summary>
    Public Function fnHasChangesInDATAROW_GetChanges(ByVal rowStored As DataRow, ByVal rowIncoming As DataRow) As Boolean
        Dim blnIma As Boolean = False
        For Each col As DataColumn In rowStored.Table.Columns
            If rowIncoming.Table.Columns.Contains(col.ColumnName) Then
                Dim objNova As Object = rowIncoming(col.ColumnName)
                If Not IsDBNull(objNova) AndAlso Not objNova.Equals(rowStored(col)) Then
                    rowStored(col) = objNova
                    blnIma = True
                End If
            End If
        Next
        Return blnIma
    End Function

    Public Function ConvertByteToBoolean(ByVal b As Byte) As Boolean
        Return b <> 0
    End Function

End Module
