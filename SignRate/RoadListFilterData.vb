' Loads the jurisdiction, maintenance district, sign plate type and sign plate colour lookup lists
' into one DataSet, and turns the values chosen from them into an SQL WHERE clause for a road
' list. The constructor reuses one adapter and command for all four queries, so the tables enter
' the DataSet in the order TableIndex lists them. BuildWhere makes one parenthesised group per
' filter array, ORing the entries within a group and joining groups with AND or OR, and passes
' every value through IdLiteral or ValueLiteral before it goes into the text. Option Compare Text
' makes the = string tests below case-insensitive.
Option Compare Text

Imports System.Data.SqlServerCe
Imports System.Globalization
Imports SignRateClassLib

Public Class RoadListFilterData

    ''' <summary>
    ''' Holds all four lookup tables: the jurisdiction table is the one the first Fill creates, and
    ''' the other three are added afterwards.
    ''' </summary>
    Private dsData As DataSet
    Private dtJurisdiction, dtMaintDist As DataTable
    Private dtSignPlateType, dtSignPlateColor As DataTable

    ''' <summary>
    ''' Matches the order the tables enter dsData in the constructor, so its values can index
    ''' dsData.Tables by position.
    ''' </summary>
    Public Enum TableIndex

        Jurisdiction
        MaintenanceDistrict
        SignPlateType
        SignPlateColor
    End Enum
    Public Property RoadListData() As DataSet
        Get
            Return dsData
        End Get
        Set(ByVal Value As DataSet)
            dsData = Value
        End Set
    End Property

    Public Property Jurisdiction() As DataTable
        Get
            Return dtJurisdiction
        End Get
        Set(ByVal Value As DataTable)
            dtJurisdiction = Value
        End Set
    End Property

    Public Property MaintenanceDistrict() As DataTable
        Get
            Return dtMaintDist
        End Get
        Set(ByVal Value As DataTable)
            dtMaintDist = Value
        End Set
    End Property


    Public Property SignPlateType() As DataTable
        Get
            Return dtSignPlateType
        End Get
        Set(ByVal Value As DataTable)
            dtSignPlateType = value
        End Set
    End Property

    Public Property SignPlateColor() As DataTable
        Get
            Return dtSignPlateColor
        End Get
        Set(ByVal Value As DataTable)
            dtSignPlateColor = value
        End Set
    End Property


    Public Sub New()
        Try

            dsData = New DataSet
            ' One adapter and one command serve all four queries; only CommandText changes between
            ' fills, and the adapter runs the same command object each time.
            Dim da As New SqlCeDataAdapter
            Dim cmd As New SqlCeCommand

            With cmd
                .CommandText = "select JurisdictionTypeID,JurisdictionTypeCode ,Description from JurisdictionType order by JurisdictionTypeCode"
                .CommandType = CommandType.Text
                .Connection = SignRateClassLib.SignRateData.SignRateSQLConnection

            End With
            da.SelectCommand = cmd
            ' Filling the DataSet directly creates its first table, which the end of the
            ' constructor picks up as Jurisdiction.
            da.Fill(dsData)

            ' DISTINCT with the null filter gives one sorted row per district value.
            cmd.CommandText = "select distinct MaintenanceDistrict from RoadLog where MaintenanceDistrict is not null order by MaintenanceDistrict"
            dtMaintDist = New DataTable
            ' Filling a separate DataTable and then adding it keeps each result apart instead of
            ' merging it into the first table.
            da.Fill(dtMaintDist)
            dsData.Tables.Add(dtMaintDist)

            cmd.CommandText = "select SignPlateTypeID,SignCode ,Legend from SignPlateType order by SignCode"
            dtSignPlateType = New DataTable
            da.Fill(dtSignPlateType)
            dsData.Tables.Add(dtSignPlateType)

            cmd.CommandText = "select SignColorTypeID,SignColorTypeCode ,Description from SignColorType order by SignColorTypeCode"
            dtSignPlateColor = New DataTable
            da.Fill(dtSignPlateColor)
            dsData.Tables.Add(dtSignPlateColor)
            ' Index 0 is the table the first Fill created, since the other three were added after
            ' it.
            Jurisdiction = dsData.Tables(0)

        Catch ex As SqlCeException

            ' Only SqlCeException is caught: its message is shown and the object keeps whatever
            ' tables loaded before the failure. Other exception types propagate.
            MessageBox.Show(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' All four arrays must be non-null. For example, Jurisdiction {"1","3"}, PlateTypes {"5"},
    ''' other arrays empty and UseOr False give "where (JurisdictionTypeID=1 OR
    ''' JurisdictionTypeID=3) AND (RL.roadid in (...(SignPlateTypeID=5))))". The RL alias has to be
    ''' supplied by the query this clause is appended to.
    ''' </summary>
    Public Function BuildWhere(ByVal Jurisdiction As String(), ByVal Districts As String(), ByVal PlateTypes As String(), ByVal ColorTypes As String(), ByVal UseOr As Boolean) As String
        Dim strQuery As String = "where"
        Dim inGroup As Boolean = False
        Dim intLength As Integer = strQuery.Length
        Dim intIndex As Integer = 0
        Dim strCombine As String

        If UseOr Then strCombine = "OR" Else strCombine = "AND"

        While intIndex < Jurisdiction.Length
            ' In VB string comparison Nothing equals "", so null entries are skipped along with
            ' empty ones and never reach the literal helpers.
            If Jurisdiction(intIndex) = "" Then intIndex += 1 : Continue While
            inGroup = True
            If strQuery = "where" Then strQuery += " (JurisdictionTypeID=" + IdLiteral(Jurisdiction(intIndex)) Else strQuery += " OR JurisdictionTypeID=" + IdLiteral(Jurisdiction(intIndex))
            intIndex += 1
        End While

        If inGroup Then
            ' The joiner depends on the later arrays' lengths, not on whether they hold any
            ' non-empty entries, so a trailing " AND " or " OR " can be left over; the final
            ' Substring removes it.
            If (Districts.Length > 0) Or (PlateTypes.Length > 0) Or (ColorTypes.Length > 0) Then
                strQuery += String.Format(") {0} ", strCombine)
            Else
                strQuery += ")"
            End If
            inGroup = False
        End If

        intIndex = 0
        While intIndex < Districts.Length
            If Districts(intIndex) = "" Then intIndex += 1 : Continue While

            If inGroup = False Then
                strQuery += " (MaintenanceDistrict=" + ValueLiteral(Districts(intIndex))
            Else
                strQuery += " OR MaintenanceDistrict=" + ValueLiteral(Districts(intIndex))
            End If
            inGroup = True
            intIndex += 1
        End While

        If inGroup Then
            If (PlateTypes.Length > 0) Or (ColorTypes.Length > 0) Then
                strQuery += String.Format(") {0} ", strCombine)
            Else
                strQuery += ")"
            End If
            inGroup = False
        End If

        intIndex = 0
        While intIndex < PlateTypes.Length
            If PlateTypes(intIndex) = "" Then intIndex += 1 : Continue While

            If inGroup = False Then
                ' A road matches when any sign post on it carries a plate of a listed type. Four
                ' parentheses open here (the group, two IN subqueries and the ID list) and close
                ' together after the loop.
                strQuery += "(RL.roadid in (select signposts.roadid from signposts where signpostid in (select signplates.signpostid from signplates where (SignPlateTypeID=" + IdLiteral(PlateTypes(intIndex))
            Else
                strQuery += " OR SignPlateTypeID=" + IdLiteral(PlateTypes(intIndex))
            End If
            inGroup = True
            intIndex += 1
        End While
        If inGroup Then
            If (ColorTypes.Length > 0) Then
                strQuery += String.Format(")))) {0} ", strCombine)
            Else
                strQuery += "))))"
            End If
            inGroup = False
        End If

        intIndex = 0
        While intIndex < ColorTypes.Length
            If ColorTypes(intIndex) = "" Then intIndex += 1 : Continue While

            If inGroup = False Then
                ' Same nesting as the plate type group, matching plates by colour instead of type.
                strQuery += "(RL.roadid in (select signposts.roadid from signposts where signpostid in (select signplates.signpostid from signplates where (SignColorTypeID=" + IdLiteral(ColorTypes(intIndex))
            Else
                strQuery += " OR SignColorTypeID=" + IdLiteral(ColorTypes(intIndex))
            End If
            inGroup = True
            intIndex += 1
        End While
        If inGroup Then
            strQuery += "))))"
            inGroup = False
        End If

        ' Cutting after the last ")" drops a dangling joiner. For example, Jurisdiction {"1"},
        ' Districts {""} and empty plate and colour arrays build "where (JurisdictionTypeID=1) AND
        ' ", which returns as "where (JurisdictionTypeID=1)". If no entry is non-empty, the result
        ' is "".
        If strQuery = "where" Then Return "" Else Return strQuery.Substring(0, strQuery.LastIndexOf(")") + 1)
    End Function

    Private Shared Function IdLiteral(ByVal value As String) As String
        ' Re-renders the value as a plain integer, e.g. " 007 " becomes "7". Text that is not an
        ' integer throws FormatException, and values beyond the Long range throw
        ' OverflowException.
        Return Long.Parse(value, NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

    Private Shared Function ValueLiteral(ByVal value As String) As String
        Dim number As Decimal
        ' Numbers are re-rendered in invariant form, e.g. "1,200" becomes "1200", while "12.50"
        ' keeps its scale.
        If Decimal.TryParse(value, NumberStyles.Number, CultureInfo.InvariantCulture, number) Then
            Return number.ToString(CultureInfo.InvariantCulture)
        End If
        ' Text already wrapped in quotes, with every inner quote doubled, is passed through
        ' unchanged, e.g. "'A''B'".
        If value.Length >= 2 AndAlso value.StartsWith("'") AndAlso value.EndsWith("'") AndAlso Not value.Substring(1, value.Length - 2).Replace("''", "").Contains("'") Then
            Return value
        End If
        ' Any other text is quoted with its inner quotes doubled, e.g. "D'X" becomes "'D''X'".
        Return "'" + value.Replace("'", "''") + "'"
    End Function

End Class
