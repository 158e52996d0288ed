' Finds the user's HTML signatures and turns a chosen label into the location of a signature file.
' The constructor first asks FindSignatures whether the user's signatures are in the local data
' folder or on the server. It then runs the matching Check method, which fills the shared label
' list and records whether any label was found. GetSignature reads both flags: an empty label, or
' no labels found, falls back to the first ".htm" file in the Outlook signature folder. Otherwise
' it resolves the label in the chosen source. Every lookup returns an empty string when nothing
' matches.
Imports System.IO

Public Class EMSignatures

    ''' <summary>
    ''' Set once by the constructor from FindSignatures. True picks the local data folder and False
    ''' picks the server templates.
    ''' </summary>
    Private IsLocalSignature As Boolean = True
    ''' <summary>
    ''' True only when the chosen source gave at least one label. When False, GetSignature ignores
    ''' the label it is given and uses the Outlook signature instead.
    ''' </summary>
    Private usingRSSignatures As Boolean = True
    ''' <summary>
    ''' Cleared and refilled by whichever Check method the constructor ran. ListOfSignatures hands
    ''' out this same instance, so a caller's changes show up here.
    ''' </summary>
    Private signaturesList As New List(Of String)
    Private lotusSignature1 As String = ""

    ''' <summary>
    ''' FindSignatures must run first, because its result decides which Check method fills the list.
    ''' </summary>
    Sub New()
        IsLocalSignature = FindSignatures()
        If IsLocalSignature = True Then
            usingRSSignatures = CheckForLocalSignatures()
        Else
            usingRSSignatures = CheckForServerSignatures()
        End If
    End Sub

    Public ReadOnly Property ListOfSignatures() As List(Of String)
        Get
            Return signaturesList
        End Get
    End Property

    Public ReadOnly Property LotusSignature() As String
        Get
            Return lotusSignature1
        End Get
    End Property

    ''' <summary>
    ''' Returns the location of the signature with the given label, or an empty string if none is found.
    ''' </summary>
    Public Function GetSignature(ByVal RSLabel As String) As String
        ' An empty or null label always takes the Outlook signature, whatever source was chosen.
        If String.IsNullOrEmpty(RSLabel) Then
            Return GetOutlookSignature()
        Else
            If usingRSSignatures = True Then
                'return whatever signature the user chose.
                If IsLocalSignature = True Then
                    Return GetLocalSignature(RSLabel)
                Else
                    Return GetServerSignature(RSLabel)
                End If
            Else
                'return the only signature in outlook.
                Return GetOutlookSignature()
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns False only when the column exists, the user's row is found, and its value is
    ''' non-null and True. Every other case defaults to local: for example, a value of 0, a null, or
    ''' a missing row each return True.
    ''' </summary>
    Private Function FindSignatures() As Boolean
        If RRdata.dtUsers.Columns.Contains("SignaturesOnServer") Then
            ' Rows.Find searches by the table's primary key, so dtUsers needs a primary key on the
            ' user id.
            Dim dr As DataRow = RRdata.dtUsers.Rows.Find(RRdata.userId)
            If dr IsNot Nothing Then
                If Not dr.IsNull("SignaturesOnServer") Then
                    If CBool(dr("SignaturesOnServer")) = True Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function

#Region "Server (RSFiles) signatures"

    ''' <summary>
    ''' Returns True once at least one label has been added. It returns False when the template list
    ''' is Nothing, when every entry is filtered out, or after an exception has been shown in a
    ''' message box. The Finally block restores the cursor on every exit, including the early
    ''' returns.
    ''' </summary>
    Private Function CheckForServerSignatures() As Boolean
        Try
            Dim templatesList As New System.Collections.ArrayList
            Dim templateName As String
            Dim isThereTemplates As Boolean = False

            signaturesList.Clear()
            Cursor.Current = Cursors.WaitCursor

            templatesList = RRdata.DataFiles.GetTemplatesList(String.Format("Signatures\{0}", RRdata.userId))
            If templatesList Is Nothing Then
                Return False
            End If

            If templatesList.Count > 0 Then
                ' The test below also needs a dot after the first character, so a name such as
                ' "notes" or ".html" is not listed.
                For Each templateFile As String In templatesList
                    ' Names containing ".txt" anywhere are skipped. Only the extension is removed
                    ' from the label, so "Main.v2.html" lists as "Main.v2".
                    If templateFile.Contains(".txt") = False AndAlso templateFile.IndexOf(".") > 0 Then
                        templateName = Path.GetFileNameWithoutExtension(templateFile)
                        signaturesList.Add(templateName)
                        isThereTemplates = True
                    End If
                Next
            End If

            Return isThereTemplates

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        ' Reached only after an exception, because every path through the Try block returns.
        Return False
    End Function

#End Region

#Region "Local Signatures"

    ''' <summary>
    ''' The list is cleared before any check, so it stays empty whenever this returns False. Only
    ''' the files directly in the folder are examined; subfolders are not searched.
    ''' </summary>
    Private Function CheckForLocalSignatures() As Boolean
        signaturesList.Clear()
        'path to the signatures folder
        If Not Directory.Exists(RRdata.ConfigObject.DataFolder & "\Signatures") Then
            Return False
        End If
        Dim localSignatures As New DirectoryInfo(RRdata.ConfigObject.DataFolder & "\Signatures")
        'check the signatures folder for signatures
        Dim fileInfo As FileInfo() = localSignatures.GetFiles()
        If fileInfo.Length = 0 Then
            Return False
        End If
        Dim labelName As String
        Dim foundSigs As Boolean = False
        For Each file As FileInfo In fileInfo
            ' Only ".html", in any case, counts here; ".htm" does not, unlike the Outlook folder.
            ' Only the extension is removed from a label, so "Sig.old.html" lists as "Sig.old".
            If file.Extension.ToLower = ".html" Then
                labelName = Path.GetFileNameWithoutExtension(file.Name)
                signaturesList.Add(labelName)
                foundSigs = True
            End If
        Next
        Return foundSigs
    End Function

    ''' <summary>
    ''' Builds the full path from the label, for example "Main" gives
    ''' DataFolder\Signatures\Main.html. The label is not checked against the list.
    ''' </summary>
    Private Function GetLocalSignature(ByVal RSLabel As String) As String
        Try
            Dim signaturesPath As String = RRdata.ConfigObject.DataFolder & "\Signatures\" & RSLabel & ".html"
            If File.Exists(signaturesPath) = True Then
                Return signaturesPath
            End If
            Return ""
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Return ""
    End Function

#End Region

    ''' <summary>
    ''' Fetches the template list again, and an empty list returns "" before any file check. The
    ''' result is a location relative to the data files, not a full path: user id 42 with label
    ''' "Main" gives "Templates\Signatures\42\Main.html".
    ''' </summary>
    Private Function GetServerSignature(ByVal RSLabel As String) As String
        Try
            Dim templatesList As New System.Collections.ArrayList

            Cursor.Current = Cursors.WaitCursor

            templatesList = RRdata.DataFiles.GetTemplatesList(String.Format("Signatures\{0}", RRdata.userId))
            If templatesList Is Nothing Then
                Return ""
            End If

            If templatesList.Count = 0 Then
                Return ""
            End If

            Dim templateLocation As String = String.Format("Templates\Signatures\{0}\{1}.html", RRdata.userId, RSLabel)

            If RRdata.DataFiles.FileExists(templateLocation) = True Then
                Return templateLocation
            End If

            Return ""

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return ""

    End Function

#Region "Outlook signatures"

    ''' <summary>
    ''' Returns the full path of the first ".htm" file that GetFiles yields, comparing the extension
    ''' without regard to case. A ".html" file does not match, because its Extension is ".html".
    ''' Returns "" when the folder is missing or holds no ".htm" file.
    ''' </summary>
    Private Function GetOutlookSignature() As String
        Try
            If Directory.Exists(RSObjectModel.Application.Settings.signaturePath) Then
                Dim signatureDir As New DirectoryInfo(RSObjectModel.Application.Settings.signaturePath)
                For Each file As FileInfo In signatureDir.GetFiles()
                    If file.Extension.ToLower = ".htm" Then
                        'it's an HTML file, it's all good.
                        Dim sigLocation As String = file.FullName
                        Dim labelName As String = file.Name.Substring(0, file.Name.IndexOf("."))
                        Return sigLocation
                    End If
                Next
            End If
            Return ""
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Return ""
    End Function

#End Region


End Class
