' Enums AddSearch names: Tokens as in TempStaff2's SearchTemps; SearchState in Search.SearchState's values.
Partial Public Class AddSearch

    Private Enum Tokens
        OpenBracket
        CloseBracket
        OperatorAnd
        OperatorOr
        OperatorNot
        Text
        Whitespace
    End Enum

    ' Modified: new, not yet stored; Unsaved: stored and changed (cf. BuildSearch and SelectSearch).
    Private Enum SearchState
        Unmodified = Search.SearchState.Unchanged
        Modified = Search.SearchState.Added
        Unsaved = Search.SearchState.Updated
    End Enum

End Class
