''' <summary>
''' Checks the HTML strings built by the Utilitys form helpers: date, time and sex selects, a select
''' filled from a DataTable, and radio and checkbox tables. Assertions match exact fragments, so
''' spacing, attribute order and where selected or checked falls are all pinned down.
''' </summary>
Public Class FormControlsTests

    ''' <summary>
    ''' The third row has a DBNull name, which the select and radio helpers render as empty text
    ''' beside value 9.
    ''' </summary>
    Private Shared Function Colours() As DataTable
        Dim dt As New DataTable()
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Name", GetType(String))
        dt.Rows.Add(7, "Red")
        dt.Rows.Add(8, "Green")
        dt.Rows.Add(9, DBNull.Value)
        Return dt
    End Function

    <Fact>
    Public Sub ShowDropDownListDateMarksTheGivenDayMonthAndYear()
        ' Language 1 with both year counts 0 gives English month names and a year list including
        ' Now.Year minus 100, with no disabled attribute.
        Dim html As String = Utilitys.ShowDropDownListDate("Birth", 1, 5, 2, 2000, 0, 0, True, True, True, True)
        Assert.Contains("<select id=""Birth_Day"" name=""Birth_Day""", html)
        Assert.Contains("<option value=""5"" selected>5<option value=""6"">", html)
        Assert.Contains("<option value=""2"" selected>February<option value=""3"">March", html)
        Assert.Contains("<option value=""2000"" selected>2000<option value=""2001"">", html)
        Assert.Contains("<option value=""" & (Now.Year - 100) & """>", html)
        Assert.DoesNotContain("disabled", html)

        ' Language 2 gives Thai month names and years from Now.Year minus 30 to Now.Year plus 1;
        ' with the first two flags False the day select is dropped and disabled appears.
        html = Utilitys.ShowDropDownListDate("Birth", 2, 5, 2, 2000, 30, 1, False, False, True, True)
        Assert.DoesNotContain("Birth_Day", html)
        Assert.Contains("disabled", html)
        Assert.Contains("<option value=""2"" selected>กุมภาพันธ์", html)
        Assert.Contains("<option value=""" & (Now.Year - 30) & """>" & (Now.Year - 30 + 543) & "<option", html)
        Assert.Contains("<option value=""" & (Now.Year + 1) & """>" & (Now.Year + 1 + 543) & "</select>", html)
        ' Only the label shifts by 543; the value keeps the year 2000 as given.
        Assert.Contains("<option value=""2000"" selected>2543<option", html)
    End Sub

    <Fact>
    Public Sub ShowDropDownListDateWithClassAddsTheClassAndLeavesHiddenSelectsOut()
        ' The class is the second argument and the rest shift one place; the last flag False
        ' leaves the year select out.
        Dim html As String = Utilitys.ShowDropDownListDate("Birth", "date", 1, 31, 12, 0, 0, 0, True, True, True, False)
        Assert.Contains("Class=""date""", html)
        ' Day 31 and month 12 are last in their lists, so their options run into </select>.
        Assert.Contains("<option value=""31"" selected>31</select>", html)
        Assert.Contains("<option value=""2"">February", html)
        Assert.Contains("<option value=""12"" selected>December</select>", html)
        Assert.DoesNotContain("Birth_Year", html)
    End Sub

    <Fact>
    Public Sub ShowDropDownListTimeMarksTheGivenHourAndMinute()
        ' Minutes step by 5 and labels are padded to two digits; exactly two options, the hour and
        ' the minute, are selected.
        Dim html As String = Utilitys.ShowDropDownListTime("Start", 1, 9, 20, True, True, True)
        Assert.Contains("<option value=""9"" selected>09<option value=""10"">10", html)
        Assert.Contains("<option value=""15"">15<option value=""20"" selected>20<option value=""25"">25", html)
        Assert.Equal(2, html.Split(New String() {" selected"}, StringSplitOptions.None).Length - 1)
        Assert.EndsWith("<option value=""55"">55</select>", html)

        ' Minute 4 is not a multiple of 5, so no option is selected.
        html = Utilitys.ShowDropDownListTime("Start", 2, 9, 4, False, False, True)
        Assert.DoesNotContain("Start_Hour", html)
        Assert.Contains("disabled", html)
        Assert.Contains("นาที:", html)
        Assert.DoesNotContain(" selected", html)
    End Sub

    <Fact>
    Public Sub ShowDropDownListTimeWithClassCountsEveryMinute()
        ' This overload lists every minute, so minute 7 is selectable.
        Dim html As String = Utilitys.ShowDropDownListTime("Start", "time", 1, 13, 7, True, True, True)
        Assert.Contains("Class=""time""", html)
        Assert.Contains("<option value=""13"" selected>13", html)
        Assert.Contains("<option value=""7"" selected>07<option value=""8"">08", html)
    End Sub

    <Fact>
    Public Sub ShowDropDownListSexMarksTheGivenSex()
        ' Compared whole, so the doubled space before > and the empty-valued prompt option are
        ' expected output.
        Assert.Equal("<select name=""P_Sex""  ><option value="""">Select Sex:<option value=""1"">Male<option value=""2"" selected>FeMale</select>",
                     Utilitys.ShowDropDownListSex("P", 1, 2, True))
        Assert.Contains("<option value=""1"" selected>ชาย", Utilitys.ShowDropDownListSex("P", 2, 1, False))
    End Sub

    <Fact>
    Public Sub ShowDropDownListSelectsByTheValueColumn()
        ' The select gets a _Data suffix, the second argument becomes the prompt, and the row
        ' whose ID column equals 9 is selected.
        Assert.Equal("<select name=""C_Data""  ><option value="""">Colour:<option value=""7"">Red<option value=""8"">Green<option value=""9"" selected></select>",
                     Utilitys.ShowDropDownList("C", "Colour", True, Colours(), 9, "ID", "Name"))
        Dim dt As DataTable = Colours()
        dt.Rows.Add(10, "<b>Blue</b>")
        ' Display text is HTML-encoded, so markup in a name shows as text.
        Assert.Contains("<option value=""10"">&lt;b&gt;Blue&lt;/b&gt;</select>", Utilitys.ShowDropDownList("C", "Colour", True, dt, 9, "ID", "Name"))
    End Sub

    <Fact>
    Public Sub ShowRadioButtonListChecksTheGivenValue()
        ' Horizontal puts all items in one row; input ids count up from C_0 by row index and each
        ' label points at its input.
        Dim html As String = Utilitys.ShowRadioButtonList("C", True, Colours(), 8, "ID", "Name", Utilitys.RepeatDirection.Horizontal)
        Assert.StartsWith("<table id=""C_data"" border=""0"" width=""100%""><tbody><tr><td nowrap=""nowrap""><input id=""C_0"" type=""radio"" name=""C"" value=""7""><label for=""C_0"">Red</label></td>", html)
        Assert.Contains("value=""8"" checked><label for=""C_1"">Green</label></td><td", html)
        Assert.EndsWith("<label for=""C_2""></label></td></tr></tbody></table>", html)

        html = Utilitys.ShowRadioButtonList("C", True, Colours(), 9, "ID", "Name", Utilitys.RepeatDirection.Vertical)
        Assert.Equal(3, html.Split(New String() {"<tr>"}, StringSplitOptions.None).Length - 1)
        Assert.Contains("value=""9"" checked>", html)

        Dim dt As DataTable = Colours()
        dt.Rows.Add(10, "<b>Blue</b>")
        Assert.Contains("<label for=""C_3"">&lt;b&gt;Blue&lt;/b&gt;</label>", Utilitys.ShowRadioButtonList("C", True, dt, 9, "ID", "Name", Utilitys.RepeatDirection.Vertical))
    End Sub

    <Fact>
    Public Sub ShowCheckBoxListChecksEachGivenValue()
        ' Checked values come as one comma-separated string; every listed ID is checked.
        Dim html As String = Utilitys.ShowCheckBoxList("C", True, Colours(), "7,9", "ID", "Name", Utilitys.RepeatDirection.Vertical)
        Assert.Contains("<tr><td nowrap=""nowrap""><input id=""C_0"" type=""checkbox"" name=""C"" value=""7"" checked>", html)
        Assert.Contains("value=""8""><label for=""C_1"">Green</label></td></tr>", html)
        Assert.Contains("value=""9"" checked>", html)

        html = Utilitys.ShowCheckBoxList("C", True, Colours(), "8", "ID", "Name", Utilitys.RepeatDirection.Horizontal)
        Assert.Equal(1, html.Split(New String() {"<tr>"}, StringSplitOptions.None).Length - 1)
        Assert.Equal(1, html.Split(New String() {" checked"}, StringSplitOptions.None).Length - 1)
        Assert.Contains("value=""8"" checked>", html)

        Dim dt As DataTable = Colours()
        dt.Rows.Add(10, "<b>Blue</b>")
        Assert.Contains("<label for=""C_3"">&lt;b&gt;Blue&lt;/b&gt;</label>", Utilitys.ShowCheckBoxList("C", True, dt, "8", "ID", "Name", Utilitys.RepeatDirection.Vertical))
    End Sub

End Class
