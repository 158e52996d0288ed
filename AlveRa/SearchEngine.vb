''' <summary>
''' Runs database searches for the active document's search screen and shows the matches. The
''' constructor takes the SearchController from the active document's Inspector, cast to SearchGUI,
''' and subscribes to its DoSearch event. Each raised Search is serialised by the controller, run
''' through WDSSearch.DBSearch, and its rows are OR-merged into the controller's SearchResults2
''' before the results tab is shown and retitled. ParseSearchString turns a token list into a
''' postfix queue using an operator stack. SearchItem2 holds the fields of one search item, and
''' SearchItemCollection is a list that accepts only SearchItem2 values.
''' </summary>
Public Class SearchEngine
    Dim Controller As SearchController

    Sub New()
        ' The cast throws InvalidCastException if the active document's Inspector is not a
        ' SearchGUI, so an engine can only be built while a search screen is active.
        Controller = CType(RSObjectModel.Application.ActiveDocument.Inspector, SearchGUI).Controller
        AddHandler Controller.DoSearch, AddressOf OnDoSearch
    End Sub

    Private Sub OnDoSearch(search As Search)
        ' A blank or whitespace-only search string does nothing, so existing results are left as
        ' they are.
        If search.SearchString.Trim <> "" Then
            Try
                ' Without ClearResults, the new rows are OR-merged into the results already shown,
                ' so repeated searches add to them.
                If search.ClearResults Then CType(Controller.SearchResults, SearchResults2).Clear()
                Cursor.Current = Cursors.WaitCursor

                Dim results As DataTable = RSObjectModel.Application.DataService.WDSSearch.DBSearch(Controller.SerialiseSearch(search), Controller.SerialiseItems(search))
                If results Is Nothing Then
                    ' The Finally block still runs on this early return, so the wait cursor is
                    ' always reset.
                    Return
                Else
                    CType(Controller.SearchResults, SearchResults2).MergeOR(results)
                    Controller.ShowResults()
                    Controller.ResultsTab.Title = "Search Results - " & search.Name
                    ' The table is disposed only after it has been merged and shown.
                    results.Dispose()
                End If

            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            Finally
                Cursor.Current = Cursors.Default
            End Try
        End If
    End Sub

    Private Function ParseSearchString(ByVal tokenList() As String) As Queue
        Dim operatorStack As Stack = New Stack
        Dim resultQueue As Queue = New Queue
        Dim s As String

        Try

            For Each token As String In tokenList

                If token = "(" Then
                    operatorStack.Push(token)
                ElseIf token = ")" Then

                    ' Operators are moved to the output until the matching "("; Continue For then
                    ' skips the Return Nothing below. For "( a OR b ) AND c" the result is a b OR
                    ' c AND.
                    Do While operatorStack.Count > 0
                        s = CStr(operatorStack.Pop)
                        If s = "(" Then
                            Continue For
                        Else
                            resultQueue.Enqueue(s)
                        End If
                    Loop

                    ' no matching opening bracket
                    Return Nothing

                ElseIf token = "AND" Or token = "OR" Or token = "NOT" Then

                    ' pop higher priority operators from stack
                    If operatorStack.Count > 0 Then
                        ' At most one operator is moved off the stack, and AND, OR and NOT share
                        ' one rank. For "a AND b OR c" the result is a b AND c OR.
                        If operatorStack.Peek = "AND" Or operatorStack.Peek = "OR" Or operatorStack.Peek = "NOT" Then
                            resultQueue.Enqueue(operatorStack.Pop)
                        End If
                    End If

                    ' move current operator to stack
                    operatorStack.Push(token)

                Else ' a normal term
                    resultQueue.Enqueue(token)
                End If

            Next

            ' Unwind remaining stack
            Do While operatorStack.Count > 0
                s = CStr(operatorStack.Pop)
                ' A "(" still on the stack at the end has no closing bracket, so the whole parse
                ' fails with Nothing.
                If s = "(" Or s = ")" Then Return Nothing

                resultQueue.Enqueue(s)
            Loop

            Return resultQueue

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Return Nothing
    End Function


End Class

Public Class SearchItem2
    Public Name As String
    ''' <summary>
    ''' No type is given, so this field is an Object.
    ''' </summary>
    Public SearchItemId
    Public SearchId As String
    Public SearchType As String
    Public SearchField As String
    Public Index As Integer
    Public SearchString As String
    Public SearchObject As Search
    Public StringValue As String
    Public Oper As String
    Public HitsCount As String
    Public IncludeInSearch As Boolean = True
    Public IsNumeric As Boolean = False
    ''' <summary>Results count, as rendered in the associated grid. Intialised to -1</summary>
    Public ResultsCount As Integer = -1
    ''' <summary>CertificateId holds the item to group the results on (eg. AssignmentId or CandidateId) </summary>
    Public CertificateId As String = ""
    Public IncludeClosedVacancies As Boolean = False
End Class

Public Class SearchItemCollection
    Inherits CollectionBase

    Default Public Property Item(ByVal Index As Integer) As SearchItem2

        Get
            Return CType(List(Index), SearchItem2)
        End Get
        Set(ByVal Value As SearchItem2)
            List(index) = value
        End Set

    End Property


    Function Add(ByRef Value As SearchItem2) As Integer
        Return (List.Add(Value))
    End Function

    Function IndexOf(ByRef Value As SearchItem2) As Integer
        Return (List.IndexOf(Value))
    End Function

    Sub Insert(ByVal Index As Integer, ByRef Value As SearchItem2)
        List.Insert(Index, Value)
    End Sub

    Sub Remove(ByRef Value As SearchItem2)
        List.Remove(Value)
    End Sub

    Function Contains(ByRef Value As SearchItem2) As Boolean
        Return (List.Contains(Value))
    End Function


    Protected Overrides Sub OnInsert(ByVal Index As Integer, ByVal Value As Object)

    End Sub

    Protected Overrides Sub OnRemove(ByVal Index As Integer, ByVal Value As Object)
    End Sub

    Protected Overrides Sub OnSet(ByVal Index As Integer, ByVal oldValue As Object, ByVal newValue As Object)


    End Sub

    Protected Overrides Sub OnValidate(ByVal Value As Object)
        ' Add, Insert and the indexer setter all pass through this check. A Nothing value throws
        ' NullReferenceException at Value.GetType.
        If (Not GetType(SearchItem2).IsAssignableFrom(Value.GetType())) Then
            Throw New ArgumentException("value must be of type SearchItem2", "value")
        End If
    End Sub


End Class
