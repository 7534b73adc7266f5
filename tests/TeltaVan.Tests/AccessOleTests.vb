Imports Xunit
Imports TeltaVan.DBDrivers

Public Class AccessOleTests

    <Theory>
    <InlineData("ana_id", "I", "=", "12", "", "ana_id = 12")>
    <InlineData("ana_id", "I", "!=", "12", "", "ana_id <> 12")>
    <InlineData("pro_nome", "T", "like", "abc", "in", "pro_nome like '%abc%'")>
    <InlineData("pro_nome", "T", "LIKE", "abc", "endwith", "pro_nome like '%abc'")>
    <InlineData("pro_nome", "T", "LIKE", "o'k", "", "pro_nome like 'o''k%'")>
    <InlineData("cal_valore", "R", "BETWEEN", "1,5", "2.5", "cal_valore between 1.5 and 2.5")>
    <InlineData("ana_data", "D", "<=", "2020-03-01", "", "ana_data <= #2020/03/01#")>
    Public Sub SQLConditionBuildsEachOperator(ByVal pField As String, ByVal pType As String, ByVal pOperator As String, ByVal pValue1 As String, ByVal pValue2 As String, ByVal pExpected As String)
        ' The expected strings show the rules: != becomes <>; like takes a % on both sides for
        ' "in", a leading % for "endwith" and a trailing % otherwise; quotes are doubled; a
        ' decimal comma becomes a point; and a D value is written as #yyyy/MM/dd#.
        Assert.Equal(pExpected, New daAccessOle().SQLCondition(pField, pType, pOperator, pValue1, pValue2))
    End Sub

    <Theory>
    <InlineData("I", "=", " ", "")>
    <InlineData("I", "BETWEEN", "1", "")>
    <InlineData("I", "<>", "1", "")>
    <InlineData("I", "=", "abc", "")>
    Public Sub SQLConditionRefusesBadArguments(ByVal pType As String, ByVal pOperator As String, ByVal pValue1 As String, ByVal pValue2 As String)
        Assert.Throws(Of ApplicationException)(Function() New daAccessOle().SQLCondition("f", pType, pOperator, pValue1, pValue2))
    End Sub

    <Theory>
    <InlineData("3,5", "R", "3.5")>
    <InlineData("1,234.12", "R", "1234.12")>
    <InlineData("1,2,3", "I", "123")>
    <InlineData("", "T", "Null")>
    <InlineData("no", "B", "-1")>
    <InlineData("False", "B", "0")>
    <InlineData("2021-12-31 23:59:58", "H", "#2021/12/31 23:59:58#")>
    Public Sub SQLValueFormatByType(ByVal pValue As String, ByVal pType As String, ByVal pExpected As String)
        Assert.Equal(pExpected, New daAccessOle().SQLValueFormat(pValue, pType))
    End Sub

    <Fact>
    Public Sub SQLValueFormatRefusesUnknownTypeAndText()
        Dim db As New daAccessOle
        ' An unknown type letter, and an empty value for an R field, must both throw.
        Assert.Throws(Of ApplicationException)(Function() db.SQLValueFormat("12", "X"))
        Assert.Throws(Of ApplicationException)(Function() db.SQLValueFormat("", "R"))
    End Sub

End Class
