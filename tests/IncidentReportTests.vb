Imports System.Net.Http
Imports System.Text.RegularExpressions

' The page's jobs, through the host, as a signed-in user's browser posts them.
Public Class IncidentReportTests

    ' Every field of a report, as the form posts it once filled in.
    Private Shared Function Report(ByVal description As String, Optional ByVal incident As String = "03/04/2001",
                                   Optional ByVal reported As String = "05/04/2001") As Dictionary(Of String, String)
        ' Keys are the form's field names; the hidden fields carry the doctor codes D001 to D003
        ' beside the typed names.
        Return New Dictionary(Of String, String) From {
            {"txt_Dateofincdent", incident}, {"txt_Timeofincenct", "09:30:00"}, {"txt_datereport", reported}, {"txt_timereport", "11:15:00"},
            {"txtar_Description", description}, {"txtar_Action", "Floor dried"},
            {"txtDoctor", "Dr. Anita Menon"}, {"hidDoctor", "D001"}, {"txtRegDoctor", "Dr. Rahul Nair"}, {"hidRegDoctor", "D002"},
            {"txtAtteDoctor", "Dr. Suresh Kumar"}, {"hidAtteDoctor", "D003"},
            {"txtar_immediate", "Bruise on the arm"}, {"txtar_causes", "Wet floor"}, {"txtar_prevent", "Warning sign"},
            {"txtar_serousness", "Minor"}, {"txtar_futher", "None"}, {"txtar_comment", "Watch for a day"}}
    End Function

    ' Saves a new report as Save does in the browser, a partial postback, and returns the number that it sends back.
    Private Shared Function Saved(ByVal b As Browser, ByVal fields As Dictionary(Of String, String)) As String
        ' A fresh page is loaded so that the post carries a new form and not one already opened.
        b.Get(Browser.PAGE)
        b.Post("btnsave", fields, "UpdatePanel4")
        Assert.Contains("Data saved successfully", b.Html)
        ' Read from the delta reply, which also holds the hidden field.
        Return b.Value("hdnuinslno")
    End Function

    Private Shared Function ResultRow(ByVal html As String, ByVal text As String) As String
        ' The tempered pattern never crosses a </tr>, so this returns the one row holding the
        ' text, or "" when no row does.
        Return Regex.Match(html, "<tr>(?:(?!</tr>).)*" & Regex.Escape(text) & "(?:(?!</tr>).)*</tr>", RegexOptions.Singleline).Value
    End Function

    <Fact>
    Public Sub SignedInPageRendersItsForm()
        Dim b As Browser = Browser.SignedIn("U01")
        b.Get(Browser.PAGE)
        Assert.Contains("id=""txt_Dateofincdent""", b.Html)
        Assert.Contains("id=""txt_datereport""", b.Html)
        Assert.Contains("value=""Save[Alt + S]""", b.Html)
        Assert.Contains(">Incident</a>", b.Html)
    End Sub

    <Fact>
    Public Sub SavedReportOpensWithEveryFieldAndLockedDates()
        Dim b As Browser = Browser.SignedIn("U01")
        ' A new GUID makes the description unique, so later checks can't hit another run's report.
        Dim fields = Report("Saved " & Guid.NewGuid().ToString())
        Dim slno As String = Saved(b, fields)
        Assert.Matches("^\d+$", slno)

        b.Get(Browser.PAGE & "?slno=" & slno)
        ' Every posted field, the hidden doctor codes included, must come back unchanged.
        For Each field In fields
            Assert.Equal(field.Value, b.Value(field.Key))
        Next
        ' A report opened by slno shows its four date and time boxes locked.
        For Each id In {"txt_Dateofincdent", "txt_Timeofincenct", "txt_datereport", "txt_timereport"}
            Assert.True(b.IsDisabled(id), id)
        Next
    End Sub

    <Fact>
    Public Sub SavingAnOpenReportUpdatesIt()
        Dim b As Browser = Browser.SignedIn("U01")
        Dim slno As String = Saved(b, Report("Before " & Guid.NewGuid().ToString()))
        b.Get(Browser.PAGE & "?slno=" & slno)
        Dim changed As String = "After " & Guid.NewGuid().ToString()
        ' Only the description is given; every other field is posted from the opened page, so the
        ' test also checks that those values survive the update.
        b.Post("btnsave", New Dictionary(Of String, String) From {{"txtar_Description", changed}}, "UpdatePanel4")
        Assert.Contains("Data updated successfully", b.Html)
        ' An update keeps the same serial number.
        Assert.Equal(slno, b.Value("hdnuinslno"))

        b.Get(Browser.PAGE & "?slno=" & slno)
        Assert.Equal(changed, b.Value("txtar_Description"))
        Assert.Equal("D003", b.Value("hidAtteDoctor"))
        Assert.Equal("03/04/2001", b.Value("txt_Dateofincdent"))
    End Sub

    <Theory>
    <InlineData("txt_Timeofincenct", "Please enter date of incident and time")>
    <InlineData("txt_datereport", "Please enter date of this report and time")>
    <InlineData("", "Please enter details")>
    Public Sub SaveWarnsAndSavesNothing(ByVal emptied As String, ByVal warning As String)
        Dim b As Browser = Browser.SignedIn("U01")
        Dim description As String = "Unsaved " & Guid.NewGuid().ToString()
        Dim fields = Report(description)
        ' An empty emptied keeps only the four txt_ date and time fields and drops the description
        ' and all the rest, which should give the "Please enter details" warning.
        If emptied = "" Then
            fields = fields.Where(Function(f) f.Key.StartsWith("txt_")).ToDictionary(Function(f) f.Key, Function(f) f.Value)
        Else
            fields(emptied) = ""
        End If
        b.Get(Browser.PAGE)
        b.Post("btnsave", fields, "UpdatePanel4")
        Assert.Contains(warning, b.Html)
        ' An empty number means that no report was saved.
        Assert.Equal("", b.Value("hdnuinslno"))

        b.Get(Browser.PAGE)
        ' Searching on Report's default incident date, with the unique description, checks that
        ' nothing reached the table.
        b.Post("btnShow", New Dictionary(Of String, String) From {{"txtSincdent", "03/04/2001"}})
        Assert.DoesNotContain(description, b.Html)
    End Sub

    <Theory>
    <InlineData("07/08/2002", "", True)>
    <InlineData("", "09/08/2002", True)>
    <InlineData("07/08/2002", "10/08/2002", False)>
    Public Sub SearchListsTheReportsOfBothDatesGiven(ByVal incident As String, ByVal reported As String, ByVal listed As Boolean)
        Dim b As Browser = Browser.SignedIn("U01")
        Dim description As String = "Search " & Guid.NewGuid().ToString()
        ' Saved with incident 07/08/2002 and report 09/08/2002: one date alone finds it, but a
        ' report date of 10/08/2002 excludes it, since both given dates must match.
        Saved(b, Report(description, "07/08/2002", "09/08/2002"))
        b.Get(Browser.PAGE)
        b.Post("btnShow", New Dictionary(Of String, String) From {{"txtSincdent", incident}, {"txtSreport", reported}})
        Dim row As String = ResultRow(b.Html, description)
        Assert.Equal(listed, row <> "")
        ' The listed doctor is the attending one, which hidAtteDoctor D003 set.
        If listed Then Assert.Contains("Dr. Suresh Kumar", row)
    End Sub

    <Fact>
    Public Sub SearchWithoutDatesWarnsWithAnEmptyList()
        Dim b As Browser = Browser.SignedIn("U01")
        b.Get(Browser.PAGE)
        b.Post("btnShow")
        Assert.Contains("Please enter date of incident or date of report", b.Html)
        ' No tblResult means that no result table was rendered.
        Assert.DoesNotContain("tblResult", b.Html)
    End Sub

    <Fact>
    Public Sub LoadOpensTheReportOfThatNumber()
        Dim b As Browser = Browser.SignedIn("U01")
        Dim description As String = "Load " & Guid.NewGuid().ToString()
        Dim slno As String = Saved(b, Report(description))
        b.Get(Browser.PAGE)
        ' Load works on the page's hidden number, not on the query string.
        b.Post("btnLoad", New Dictionary(Of String, String) From {{"hdnuinslno", slno}})
        Assert.Equal(description, b.Value("txtar_Description"))
        Assert.Equal("Dr. Rahul Nair", b.Value("txtRegDoctor"))

        ' Posted from the page just loaded, with a number that no saved report is expected to
        ' have.
        b.Post("btnLoad", New Dictionary(Of String, String) From {{"hdnuinslno", "999999999"}})
        Assert.Contains("Report id not valid", b.Html)
    End Sub

    <Fact>
    Public Sub NewEmptiesTheFormAndUnlocksTheDates()
        Dim b As Browser = Browser.SignedIn("U01")
        Dim slno As String = Saved(b, Report("New " & Guid.NewGuid().ToString()))
        b.Get(Browser.PAGE & "?slno=" & slno)
        b.Post("btnNew")
        ' The hidden number and the date box must be emptied along with the text fields.
        For Each id In {"hdnuinslno", "txtar_Description", "txtDoctor", "hidDoctor", "txtar_comment", "txt_Dateofincdent"}
            Assert.Equal("", b.Value(id))
        Next
        Assert.False(b.IsDisabled("txt_Dateofincdent"))
        ' New unlocks the boxes that opening a saved report locked.
        Assert.False(b.IsDisabled("txt_timereport"))
    End Sub

    <Theory>
    <InlineData("U01", True)>
    <InlineData("U02", False)>
    Public Sub RemarksTabShowsByMenuRight(ByVal user As String, ByVal shown As Boolean)
        Dim b As Browser = Browser.SignedIn(user)
        b.Get(Browser.PAGE)
        ' The Remarks tab and its txtar_comment box appear or vanish together, depending on
        ' whether the user has the menu right.
        Assert.Equal(shown, b.Html.Contains(">Remarks</a>"))
        Assert.Equal(shown, b.Html.Contains("id=""txtar_comment"""))
    End Sub

    <Fact>
    Public Sub DoctorLookupFindsPartOfAName()
        ' The GetDoctors page method is posted as JSON without any sign-in cookies, and its reply
        ' is wrapped in "d".
        Using client As New HttpClient
            Dim lookup = Function(name As String) client.PostAsync(Browser.BaseUrl & Browser.PAGE & "/GetDoctors",
                New StringContent("{""name"":""" & name & """}", Text.Encoding.UTF8, "application/json")).Result.Content.ReadAsStringAsync().Result
            ' "eera" is only part of "Meera", so the lookup matches on any part of the name.
            Assert.Contains("{""code"":""D004"",""name"":""Dr. Meera Pillai""}", lookup("eera"))
            ' No match gives an empty list, not an error.
            Assert.Equal("{""d"":[]}", lookup("Nobody"))
        End Using
    End Sub

End Class
