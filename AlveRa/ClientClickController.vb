' Loads CV-sent attachment rows with one SQL query and signals DataReady when they can be bound.
' For a chosen row's shared url it also builds a statistics url, signed with an HMAC-SHA1 of the
' folder id plus the partner id from settings. It fetches XML over HTTP and parses it into the
' Results table. Results is one DataTable, created once in the constructor and cleared and
' refilled on each lookup, so controls bound to it stay valid.
Imports System.Text
Imports System.Security.Cryptography
Imports System.Xml
Imports System.ServiceProcess
Imports DevExpress.XtraBars


Public Class ClientClickController


   Public Event DataReady()
   Private dtCVSentData As DataTable
   Public ReadOnly Property CVSentData
      Get
         Return dtCVSentData
      End Get
   End Property

   Private dtResults As DataTable
   Public ReadOnly Property Results
      Get
         Return dtResults
      End Get
   End Property

   ''' <summary>
   ''' Joins each attachment to its contact and keeps only one attachment type with a non-null date.
   ''' The column names returned here are the ones the form hides and renames.
   ''' </summary>
   Private sqlData As String = "SELECT Contacts.DisplayName, Attachments.Folder, Attachments.Text, Attachments.DateAttached, Attachments.Ref " & _
                                "FROM Attachments INNER JOIN Contacts ON Attachments.Id = Contacts.ContactId " & _
                                "WHERE (Attachments.AttachmentType = 43) AND (Attachments.DateAttached Is Not Null)"

   Public Sub New()

      CreateTable()

   End Sub

   Public Sub GetData()

      Try

         ' The Finally block restores the cursor even when the query or a DataReady handler
         ' throws.
         System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
         dtCVSentData = RSObjectModel.Application.DataService.DataServer.SQLQuery(sqlData)
         RaiseEvent DataReady()

      Catch ex As Exception

         MessageBox.Show(ex.ToString)

      Finally

         System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

      End Try

   End Sub

   Public Sub ShowClientClicks(ByVal url As String)

      Dim statsUrl As New System.Text.StringBuilder
      Dim urlSplit = url.Split(New String() {"/"}, StringSplitOptions.RemoveEmptyEntries)
      Dim i As Integer, id As String, sharePos As Integer
      ' Starting at the array length means no request is made when no "share" segment is found, or
      ' when nothing follows it.
      sharePos = urlSplit.Length
      ' Builds the stats url from the shared CV url, starting with the site root:
      For i = 0 To urlSplit.Length - 1
         Select Case urlSplit(i).ToLower
            Case "http:" : statsUrl.Append("http:/")
            Case "https:" : statsUrl.Append("https:/")
            Case "share" : statsUrl.Append("/share/stats/aggregate/") : sharePos = i + 1 : Exit For
            Case Else : statsUrl.Append("/" & urlSplit(i))
         End Select
      Next

      ' Adds the CV folder id, AlveRa PartnerId and finally the Digital Signature, which uses the PartnerId and Key from AlveRa Settings:
      If sharePos <= urlSplit.Length - 1 Then
         id = urlSplit(sharePos)
         statsUrl.Append(id & "/" & RSObjectModel.Application.Settings.InnovatePartnerId & "/")
         statsUrl.Append(DigitalSignature(id))
         GetClickData(statsUrl.ToString)
      End If

   End Sub

   Private Sub GetClickData(ByVal statsUrl As String)

      Try

         ' Cleared first, so the previous client's rows disappear even if the request or parsing
         ' fails.
         dtResults.Clear()
         Dim httpReq As HTTPGet
         httpReq = New HTTPGet()
         httpReq.HTTPRequest(statsUrl)
         Dim xmlAnswer As String = httpReq.ResponseText
         ' A response starting with "no serv", in any letter case, is treated as meaning the
         ' server could not be reached.
         If xmlAnswer.ToLower.StartsWith("no serv") Then MessageBox.Show("Cannot connect to Innovate CV server") : Exit Sub
         Dim doc As New XmlDocument()
         doc.LoadXml(xmlAnswer)

         Dim nodeData As XmlNode
         Dim newRow As DataRow
         Dim attributes As XmlAttributeCollection
         If doc Is Nothing Then Exit Sub
         ' Only a top-level "clients" element is read. Each of its child nodes becomes one row,
         ' with attribute names matched in any letter case.
         For Each nodeData In doc
            If nodeData.Name = "clients" Then
               For Each node As XmlNode In nodeData.ChildNodes
                  newRow = dtResults.NewRow
                  attributes = node.Attributes
                  For Each attrib As XmlAttribute In attributes
                     Select Case attrib.Name.ToLower
                        Case "id" : newRow.Item("ClientId") = attrib.Value.ToString
                                    newRow.Item("ClientName") = RSObjectModel.Application.DataService.DataServer.GetItem("Contacts", attrib.Value.ToString, "DisplayName")
                        Case "visits" : newRow.Item("Visits") = CInt(attrib.Value)
                        ' The value is taken as milliseconds, and multiplying by 10000 gives
                        ' 100-nanosecond ticks. For example, 1000 gives 10,000,000 ticks, which is
                        ' one second after 1 January 0001.
                        Case "firstviewingdate" : newRow.Item("FirstView") = DateTime.FromBinary(CLng(CDbl(attrib.Value) * 10000))
                        Case "lastviewingdate" : newRow.Item("LastView") = DateTime.FromBinary(CLng(CDbl(attrib.Value) * 10000))
                        Case "distinctipaddresses" : newRow.Item("ViewersCount") = CInt(attrib.Value)
                        ' An unrecognised attribute is shown in a message box, and the row is
                        ' still added.
                        Case Else : MessageBox.Show(attrib.Name & "  " & attrib.Value.ToString)
                     End Select
                  Next
                  dtResults.Rows.Add(newRow)
               Next
            End If
         Next

      Catch ex As Exception

         MessageBox.Show(ex.ToString)

      End Try

   End Sub

   Private Function DigitalSignature(ByVal id As String) As String

      Dim digitalSig As New StringBuilder
      Dim partnerId As String = RSObjectModel.Application.Settings.InnovatePartnerId.Trim
      Dim key As String = RSObjectModel.Application.Settings.InnovateKey.Trim

      ' With no partner id configured, the signature is empty and the url ends with the trailing
      ' slash.
      If String.IsNullOrEmpty(partnerId) Then Return ""

      Dim encoding As New System.Text.ASCIIEncoding
      Dim enc As Byte() = encoding.GetBytes(key)
      ' Convert the message string to a byte array
      Dim msg As Byte() = encoding.GetBytes(id & partnerId)
      ' Create an HMACSHA1 hash object
      Dim sha As New HMACSHA1(enc)
      ' HMAC-SHA1 yields 20 bytes, which become 40 lowercase hex characters.
      Dim hash_bytes As Byte() = sha.ComputeHash(msg)
      ' Clear releases the hash object's resources, including its copy of the key.
      sha.Clear()
      Dim encoded As New System.Text.StringBuilder
      For Each b As Byte In hash_bytes
         ' Reference: b.ToString("x2") will produce the same result as the next line
         If Hex(b).Length = 1 Then
            ' Hex drops leading zeros, so a byte of 10 gives "A" and is padded to "0A", which
            ' becomes "0a" after lowercasing.
            encoded.Append("0" & Hex(b))
         Else
            encoded.Append(Hex(b))
         End If
      Next b
      digitalSig.Append(encoded.ToString.ToLower)
      Return digitalSig.ToString

   End Function

   Private Sub CreateTable()


      ' The column order matters, because the form reads ClientId by index 0.
      dtResults = New DataTable
      Dim dc As DataColumn
      dc = New DataColumn
      dc.DataType = System.Type.GetType("System.String")
      dc.ColumnName = "ClientId"
      dtResults.Columns.Add(dc)
      dc = New DataColumn
      dc.DataType = System.Type.GetType("System.String")
      dc.ColumnName = "ClientName"
      dtResults.Columns.Add(dc)
      dc = New DataColumn
      dc.DataType = System.Type.GetType("System.Int32")
      dc.ColumnName = "Visits"
      dtResults.Columns.Add(dc)
      dc = New DataColumn
      dc.DataType = System.Type.GetType("System.DateTime")
      dc.ColumnName = "FirstView"
      dtResults.Columns.Add(dc)
      dc = New DataColumn
      dc.DataType = System.Type.GetType("System.DateTime")
      dc.ColumnName = "LastView"
      dtResults.Columns.Add(dc)
      dc = New DataColumn
      dc.DataType = System.Type.GetType("System.Int32")
      dc.ColumnName = "ViewersCount"
      dtResults.Columns.Add(dc)

   End Sub

End Class
