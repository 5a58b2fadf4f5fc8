' Builds an in-memory table of postal abbreviations, each with its full name and a type letter: S
' for states, T for territories and A for armed-forces codes. Lookups, lists and validation checks
' are then answered from that table. The constructor creates three string columns through the
' private AddDataColumn helper, loads every row and commits them. After that, every member only
' reads the table with DataTable.Select. FullName and the default Abbreviation property each map
' in one direction and return a two-element array, and IsValidAbbreviation and IsValidFullName
' inspect its type element. Option Compare Text makes the = comparisons on strings in this file
' ignore case.
Option Compare Text

Public Class clsPostalAbbreviations
    Implements IDisposable

    ''' <summary>
    ''' The only state the class keeps. It is filled once in the constructor and afterwards only
    ''' read by Select calls, so every lookup sees the same 62 rows.
    ''' </summary>
    Private dt As DataTable

    Sub New()
        Try
            ' Receives the failure text from AddDataColumn, which reports errors through this
            ' ByRef argument instead of throwing.
            Dim ErrMsg As String = ""

            dt = New DataTable

            ' The empty-string default picks the String overload of AddDataColumn. Abbreviation
            ' and FullName are unique and non-null, so a repeated code or name in the rows below
            ' makes Rows.Add throw, and the Catch wraps that exception.
            If Not AddDataColumn(dt, "Abbreviation", False, True, "", ErrMsg) Then Throw New ApplicationException(ErrMsg)
            If Not AddDataColumn(dt, "FullName", False, True, "", ErrMsg) Then Throw New ApplicationException(ErrMsg)
            ' Type is not unique because many rows share one letter: 51 rows are S, 8 are T and 3
            ' are A.
            If Not AddDataColumn(dt, "Type", False, False, "", ErrMsg) Then Throw New ApplicationException(ErrMsg)

            ' ItemArray fills the row by position, so every array below must follow the column
            ' order: abbreviation, full name, type.
            Dim dr As DataRow = dt.NewRow()
            dr.ItemArray = {"AL", "Alabama", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"AK", "Alaska", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"AZ", "Arizona", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"AR", "Arkansas", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"CA", "California", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"CO", "Colorado", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"CT", "Connecticut", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"DE", "Delaware", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"DC", "District of Columbia", "S"}
            ' District of Columbia is stored as type S, so it appears in the state lists and
            ' passes state-only validation.
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"FL", "Florida", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"GA", "Georgia", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"HI", "Hawaii", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"ID", "Idaho", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"IL", "Illinois", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"IN", "Indiana", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"IA", "Iowa", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"KS", "Kansas", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"KY", "Kentucky", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"LA", "Louisiana", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"ME", "Maine", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"MD", "Maryland", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"MA", "Massachusetts", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"MI", "Michigan", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"MN", "Minnesota", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"MS", "Mississippi", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"MO", "Missouri", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"MT", "Montana", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"NE", "Nebraska", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"NV", "Nevada", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"NH", "New Hampshire", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"NJ", "New Jersey", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"NM", "New Mexico", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"NY", "New York", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"NC", "North Carolina", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"ND", "North Dakota", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"OH", "Ohio", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"OK", "Oklahoma", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"OR", "Oregon", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"PA", "Pennsylvania", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"RI", "Rhode Island", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"SC", "South Carolina", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"SD", "South Dakota", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"TN", "Tennessee", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"TX", "Texas", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"UT", "Utah", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"VT", "Vermont", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"VA", "Virginia", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"WA", "Washington", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"WV", "West Virginia", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"WI", "Wisconsin", "S"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"WY", "Wyoming", "S"}
            dt.Rows.Add(dr)

            ' The type changes to T from here. The lists and validators split rows only by this
            ' letter, never by position in the table.
            dr = dt.NewRow()
            dr.ItemArray = {"AS", "American Samoa", "T"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"FM", "Federated States of Micronesia", "T"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"GU", "Guam", "T"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"MH", "Marshall Islands", "T"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"MP", "Northern Mariana Islands", "T"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"PR", "Puerto Rico", "T"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"PW", "Palau", "T"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"VI", "Virgin Islands", "T"}
            dt.Rows.Add(dr)

            ' The last three rows are type A, the only rows ArmedForcesAbbreviationList and
            ' ArmedForcesFullNameList return.
            dr = dt.NewRow()
            dr.ItemArray = {"AA", "Armed Forces Americas (except Canada)", "A"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"AE", "Armed Force - Europe, Middle East, Canada", "A"}
            dt.Rows.Add(dr)

            dr = dt.NewRow()
            dr.ItemArray = {"AP", "Armed Force - Pacific", "A"}
            dt.Rows.Add(dr)

            ' Commits the added rows so their state becomes Unchanged; Select reads current rows
            ' either way.
            dt.AcceptChanges()

        Catch ex As Exception
            ' Any failure above, from a column or from a constraint on a row, surfaces as one
            ' ApplicationException whose message keeps the original text after this prefix.
            Throw New ApplicationException("Postal abbreviations class error:  " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Releases the table that every lookup and list property queries; the disposing argument is
    ''' not consulted.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        dt.Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' Tells the runtime not to run a finalizer for this instance, since the table has already
        ' been released.
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Default property, so an instance indexed by a full name, as in obj("Texas"), returns {"TX",
    ''' "S"}. An unmatched name returns a two-element array whose elements are Nothing, not an empty
    ''' array, so callers can always read index 1.
    ''' </summary>
    Default Friend ReadOnly Property Abbreviation(strName As String) As String()
        Get
            ' Returns array with abbreviation (0) and type (1)

            Dim AbbrevData(1) As String

            ' Single quotes are doubled so the name stays a valid literal in the filter: O'Brien
            ' becomes FullName = 'O''Brien'. The whole name must match, but case is ignored
            ' because the table's CaseSensitive setting is left at its default, so "texas" also
            ' finds TX.
            Dim drows() As DataRow = dt.Select("FullName = '" & Replace(strName, "'", "''") & "'")
            If drows.Length > 0 Then
                ' Only the first match is read; the Unique constraint on FullName allows at most
                ' one.
                AbbrevData(0) = drows(0)("Abbreviation").ToString
                AbbrevData(1) = drows(0)("Type").ToString
            End If
            Return AbbrevData
        End Get
    End Property

    ''' <summary>
    ''' Returns the A-type codes sorted by abbreviation: AA, AE, AP. It returns Nothing rather than
    ''' an empty array when no row matches, so callers have to test for Nothing.
    ''' </summary>
    Friend ReadOnly Property ArmedForcesAbbreviationList As String()
        Get
            Dim drows() As DataRow = dt.Select("Type = 'A'", "Abbreviation ASC")
            Dim state_count As Integer = drows.Length
            If state_count = 0 Then
                Return Nothing
            Else
                Dim StateList(state_count - 1) As String
                For i As Integer = 0 To (state_count - 1)
                    StateList(i) = drows(i)("Abbreviation").ToString
                Next
                Return StateList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same filter as ArmedForcesAbbreviationList but sorts by and returns the full name.
    ''' With UpperCase True each name goes through ToUpper after sorting, so the order is fixed
    ''' before the case changes.
    ''' </summary>
    Friend ReadOnly Property ArmedForcesFullNameList(UpperCase As Boolean) As String()
        Get
            Dim drows() As DataRow = dt.Select("Type = 'A'", "FullName ASC")
            Dim state_count As Integer = drows.Length
            If state_count = 0 Then
                Return Nothing
            Else
                Dim StateList(state_count - 1) As String
                For i As Integer = 0 To (state_count - 1)
                    StateList(i) = drows(i)("FullName").ToString
                    If UpperCase Then
                        StateList(i) = StateList(i).ToUpper
                    End If
                Next
                Return StateList
            End If
        End Get
    End Property

    ''' <summary>
    ''' The reverse of the default property: FullName("GU") returns {"Guam", "T"}. An unknown code
    ''' leaves both elements Nothing, and IsValidAbbreviation relies on that to end with False.
    ''' </summary>
    Friend ReadOnly Property FullName(strAbbrev As String) As String()
        Get
            ' Returns array with full name (0) and type (1)

            Dim NameData(1) As String

            ' Apostrophes are doubled as in the name lookup. The code is compared whole, so "T" or
            ' "TXX" match nothing.
            Dim drows() As DataRow = dt.Select("Abbreviation = '" & Replace(strAbbrev, "'", "''") & "'")
            If drows.Length > 0 Then
                NameData(0) = drows(0)("FullName").ToString
                NameData(1) = drows(0)("Type").ToString
            End If
            Return NameData
        End Get
    End Property

    ''' <summary>
    ''' Lists the 51 S-type codes. DC comes between CT and DE even though DE was added first,
    ''' because the order comes from the sort argument, not from insertion.
    ''' </summary>
    Friend ReadOnly Property StateAbbreviationList As String()
        Get
            Dim drows() As DataRow = dt.Select("Type = 'S'", "Abbreviation ASC")
            Dim state_count As Integer = drows.Length
            If state_count = 0 Then
                Return Nothing
            Else
                Dim StateList(state_count - 1) As String
                For i As Integer = 0 To (state_count - 1)
                    StateList(i) = drows(i)("Abbreviation").ToString
                Next
                Return StateList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Full names of S rows in alphabetical order, so District of Columbia falls between Delaware
    ''' and Florida.
    ''' </summary>
    Friend ReadOnly Property StateFullNameList(UpperCase As Boolean) As String()
        Get
            Dim drows() As DataRow = dt.Select("Type = 'S'", "FullName ASC")
            Dim state_count As Integer = drows.Length
            If state_count = 0 Then
                Return Nothing
            Else
                Dim StateList(state_count - 1) As String
                For i As Integer = 0 To (state_count - 1)
                    StateList(i) = drows(i)("FullName").ToString
                    If UpperCase Then
                        ' ToUpper follows the current culture; "New York" becomes "NEW YORK".
                        StateList(i) = StateList(i).ToUpper
                    End If
                Next
                Return StateList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the 8 T-type codes in alphabetical order, from AS to VI.
    ''' </summary>
    Friend ReadOnly Property TerritoryAbbreviationList As String()
        Get
            Dim drows() As DataRow = dt.Select("Type = 'T'", "Abbreviation ASC")
            Dim state_count As Integer = drows.Length
            If state_count = 0 Then
                Return Nothing
            Else
                Dim StateList(state_count - 1) As String
                For i As Integer = 0 To (state_count - 1)
                    StateList(i) = drows(i)("Abbreviation").ToString
                Next
                Return StateList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Territory full names sorted alphabetically; Palau sorts before Puerto Rico although it was
    ''' added after it.
    ''' </summary>
    Friend ReadOnly Property TerritoryFullNameList(UpperCase As Boolean) As String()
        Get
            Dim drows() As DataRow = dt.Select("Type = 'T'", "FullName ASC")
            Dim state_count As Integer = drows.Length
            If state_count = 0 Then
                Return Nothing
            Else
                Dim StateList(state_count - 1) As String
                For i As Integer = 0 To (state_count - 1)
                    StateList(i) = drows(i)("FullName").ToString
                    If UpperCase Then
                        StateList(i) = StateList(i).ToUpper
                    End If
                Next
                Return StateList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Looks the code up through FullName and checks the returned type against each enabled
    ''' category. Example: "PR" with only IncludeTerritories set gets {"Puerto Rico", "T"}, skips
    ''' the S test, and the T test sets True. With only IncludeStates set, "PR" returns False.
    ''' </summary>
    Friend Function IsValidAbbreviation(strAbbrev As String, Optional IncludeStates As Boolean = True,
                                        Optional IncludeTerritories As Boolean = True,
                                        Optional IncludeMilitary As Boolean = True) As Boolean

        Dim IsValid As Boolean = False

        Dim PostalData() As String = FullName(strAbbrev)

        ' With all three flags False, the result is always False.
        ' Each flag that is set adds its type, so a code of any included type is valid.
        If IncludeStates Then
            IsValid = (PostalData(1) = "S")
        End If
        ' Not IsValid stops a later test from overwriting an earlier True; without it a state code
        ' would be reset to False by the T comparison.
        If IncludeTerritories AndAlso Not IsValid Then
            IsValid = (PostalData(1) = "T")
        End If
        If IncludeMilitary AndAlso Not IsValid Then
            IsValid = (PostalData(1) = "A")
        End If
        Return IsValid

    End Function

    ''' <summary>
    ''' Same scheme, keyed by full name through the default property. "Guam" with only IncludeStates
    ''' set returns False. An unknown name also returns False, because Nothing compared with "S" is
    ''' treated as an empty string and is not equal.
    ''' </summary>
    Friend Function IsValidFullName(strName As String, Optional IncludeStates As Boolean = True,
                                    Optional includeTerritories As Boolean = True,
                                    Optional IncludeMilitary As Boolean = True) As Boolean

        Dim IsValid As Boolean = False

        Dim PostalData() As String = Abbreviation(strName)

        ' With all three flags False, the result is always False.
        ' Each flag that is set adds its type, so a name of any included type is valid.
        If IncludeStates Then
            IsValid = (PostalData(1) = "S")
        End If
        If includeTerritories AndAlso Not IsValid Then
            IsValid = (PostalData(1) = "T")
        End If
        If IncludeMilitary AndAlso Not IsValid Then
            IsValid = (PostalData(1) = "A")
        End If
        Return IsValid

    End Function

#Region "Functions"

    ''' <summary>
    ''' Appends one string column configured from the arguments. On failure it returns False and
    ''' sets ErrMsg instead of throwing, so the caller decides how to fail. The overloads differ
    ''' only in the type of DefaultValue, and that type picks the column's DataType.
    ''' </summary>
    Private Function AddDataColumn(ByRef dt As DataTable, ByVal Name As String,
                                   ByVal AllowNull As Boolean, ByVal IsUnique As Boolean,
                                   ByVal DefaultValue As String,
                                   Optional ByRef ErrMsg As String = "") As Boolean

        Dim dc As New DataColumn

        Try

            ' The DefaultValue assigned below must convert to this DataType.
            dc.DataType = Type.GetType("System.String")
            dc.AllowDBNull = AllowNull
            dc.Unique = IsUnique
            dc.Caption = Name
            dc.ColumnName = Name
            dc.DefaultValue = DefaultValue
            ' Adding fails if the table already has a column with this name, and that failure
            ' lands in the Catch.
            dt.Columns.Add(dc)
            AddDataColumn = True

        Catch ex As Exception
            ' The exception is logged and not rethrown; the caller learns of it only through the
            ' False result and ErrMsg.
            LogException(ex, False)
            ErrMsg = ex.Message
            AddDataColumn = False
        End Try

        dc = Nothing

    End Function

    ''' <summary>
    ''' Date overload: the column holds DateTime, and DefaultValue fills new rows that leave the
    ''' column unset.
    ''' </summary>
    Private Function AddDataColumn(ByRef dt As DataTable, ByVal Name As String,
                                        ByVal AllowNull As Boolean, ByVal IsUnique As Boolean,
                                        ByVal DefaultValue As Date,
                                        Optional ByRef ErrMsg As String = "") As Boolean

        Dim dc As New DataColumn

        Try

            dc.DataType = Type.GetType("System.DateTime")
            dc.AllowDBNull = AllowNull
            dc.Unique = IsUnique
            dc.Caption = Name
            dc.ColumnName = Name
            dc.DefaultValue = DefaultValue
            dt.Columns.Add(dc)
            AddDataColumn = True

        Catch ex As Exception
            LogException(ex, False)
            ErrMsg = ex.Message
            AddDataColumn = False
        End Try

        dc = Nothing

    End Function

    ''' <summary>
    ''' TimeSpan overload, with the same False-and-ErrMsg contract as the String version.
    ''' </summary>
    Private Function AddDataColumn(ByRef dt As DataTable, ByVal Name As String,
                                        ByVal AllowNull As Boolean, ByVal IsUnique As Boolean,
                                        ByVal DefaultValue As TimeSpan,
                                        Optional ByRef ErrMsg As String = "") As Boolean

        Dim dc As New DataColumn

        Try

            dc.DataType = Type.GetType("System.TimeSpan")
            dc.AllowDBNull = AllowNull
            dc.Unique = IsUnique
            dc.Caption = Name
            dc.ColumnName = Name
            dc.DefaultValue = DefaultValue
            dt.Columns.Add(dc)
            AddDataColumn = True

        Catch ex As Exception
            LogException(ex, False)
            ErrMsg = ex.Message
            AddDataColumn = False
        End Try

        dc = Nothing

    End Function

    ''' <summary>
    ''' Single overload; the default value is stored as a Single.
    ''' </summary>
    Private Function AddDataColumn(ByRef dt As DataTable, ByVal Name As String,
                                   ByVal AllowNull As Boolean, ByVal IsUnique As Boolean,
                                   ByVal DefaultValue As Single,
                                   Optional ByRef ErrMsg As String = "") As Boolean

        Dim dc As New DataColumn

        Try

            dc.DataType = Type.GetType("System.Single")
            dc.AllowDBNull = AllowNull
            dc.Unique = IsUnique
            dc.Caption = Name
            dc.ColumnName = Name
            dc.DefaultValue = DefaultValue
            dt.Columns.Add(dc)
            AddDataColumn = True

        Catch ex As Exception
            LogException(ex, False)
            ErrMsg = ex.Message
            AddDataColumn = False
        End Try

        dc = Nothing

    End Function

    ''' <summary>
    ''' Double overload; apart from its type it matches the Single version.
    ''' </summary>
    Private Function AddDataColumn(ByRef dt As DataTable, ByVal Name As String,
                                   ByVal AllowNull As Boolean, ByVal IsUnique As Boolean,
                                   ByVal DefaultValue As Double,
                                   Optional ByRef ErrMsg As String = "") As Boolean

        Dim dc As New DataColumn

        Try

            dc.DataType = Type.GetType("System.Double")
            dc.AllowDBNull = AllowNull
            dc.Unique = IsUnique
            dc.Caption = Name
            dc.ColumnName = Name
            dc.DefaultValue = DefaultValue
            dt.Columns.Add(dc)
            AddDataColumn = True

        Catch ex As Exception
            LogException(ex, False)
            ErrMsg = ex.Message
            AddDataColumn = False
        End Try

        dc = Nothing

    End Function

    ''' <summary>
    ''' Boolean overload; it is used like the others whenever a Boolean default is passed.
    ''' </summary>
    Private Function AddDataColumn(ByRef dt As DataTable, ByVal Name As String,
                                        ByVal AllowNull As Boolean, ByVal IsUnique As Boolean,
                                        ByVal DefaultValue As Boolean,
                                        Optional ByRef ErrMsg As String = "") As Boolean

        Dim dc As New DataColumn

        Try

            dc.DataType = Type.GetType("System.Boolean")
            dc.AllowDBNull = AllowNull
            dc.Unique = IsUnique
            dc.Caption = Name
            dc.ColumnName = Name
            dc.DefaultValue = DefaultValue
            dt.Columns.Add(dc)
            AddDataColumn = True

        Catch ex As Exception
            LogException(ex, False)
            ErrMsg = ex.Message
            AddDataColumn = False
        End Try

        dc = Nothing

    End Function

#End Region

End Class
