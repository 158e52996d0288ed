' Starts a visible Word instance through COM on construction; OpenTemplate then opens a document
' and overwrites each field with text taken from StringItems. The lookup key is the field's
' selected text with its first and last character removed. StringItems must be assigned before
' OpenTemplate is called, because every qualifying field is looked up in it.
Imports Microsoft.Office.Interop

Public Class AssignmentInWord

    Private WinWord As Word.Application
    Private wordDoc As Word.Document
    Private stringItems1 As Dictionary(Of String, String)

    Public Property StringItems() As Dictionary(Of String, String)
        Get
            Return stringItems1
        End Get
        Set(ByVal Value As Dictionary(Of String, String))
            stringItems1 = Value
        End Set
    End Property

    Public Sub New()
        Dim WordApp As Type
        WordApp = Type.GetTypeFromProgID("Word.Application")
        WinWord = Activator.CreateInstance(WordApp)

        WinWord.Visible = True
        Exit Sub

    End Sub

    Public Sub OpenTemplate(ByVal fileName As String)

        ' The third argument is ReadOnly, passed as False so the typed replacements can change the
        ' opened document.
        wordDoc = WinWord.Documents.Open(fileName, , False)
        wordDoc.Activate()

        'Go through all the fields of the document
        ' and put the contents of the stringItems hash into
        ' the field location.
        Dim aSelection As Word.Selection
        Dim aField As Word.Field
        Dim testString As String

        testString = ""

        If wordDoc.Fields.Count > 0 Then
            ' The fields are copied to a list first, so replacing fields with typed text does not
            ' alter the sequence being looped over.
            For Each aField In wordDoc.Fields.Cast(Of Word.Field).ToList()
                aField.Select()
                aSelection = wordDoc.Application.Selection
                If Not String.IsNullOrEmpty(aSelection.Text) Then
                    ' Only ordinary text selections are handled; insertion points and other
                    ' selection kinds are skipped.
                    If aSelection.Type = Word.WdSelectionType.wdSelectionNormal Then
                        If aSelection.Text.Length >= 3 Then
                            ' Strips one character from each end, for example a selection of
                            ' "xNamey" (length 6) gives Substring(1, 4) = "Name"; the length check
                            ' guarantees at least one character remains.
                            testString = aSelection.Text.Substring(1, aSelection.Text.Length - 2)
                            If StringItems.ContainsKey(testString) Then
                                If Not String.IsNullOrEmpty(StringItems(testString)) Then
                                    aSelection.TypeText(StringItems(testString))
                                Else
                                    ' An empty value types a single space, which still replaces
                                    ' the field instead of leaving it in place.
                                    aSelection.TypeText(" ")
                                End If

                            End If
                        End If
                    End If

                End If 'end not nothing

            Next
        End If
    End Sub


End Class
