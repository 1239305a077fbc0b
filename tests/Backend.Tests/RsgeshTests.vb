' Calls the shared routines of moduli in rsge_sh directly, with literal inputs and the outputs
' they must return. Most need nothing else. The error-text and reference-list checks first put
' seller1's login into RS_su1 and RS_sp1, then read the WayBills service; the error texts are
' cached in errors.mdb beside the program, which Cached reads back with a Jet OLE DB query.
Imports rsge_sh

' rsgesh (005): the module's routines, called as a caller in the library would.
Public Class RsgeshTests
    <Fact>
    Public Sub Barcode_check_digit_follows_the_weighted_digit_sum()
        Assert.True(moduli.barkod_kntr1(" 4006381333931 "))     ' EAN-13: 21 + 69 = 90
        Assert.False(moduli.barkod_kntr1("4006381333932"))
        Assert.True(moduli.barkod_kntr1("036000291452"))        ' UPC-A, padded to 13
        ' The odd positions 9, 3, 5, 7 add to 24, times 3 is 72. The even positions 6, 8, 0 add to
        ' 14, giving 86, and the check digit 4 brings it to 90.
        Assert.True(moduli.barkod_kntr1("96385074"))            ' EAN-8: odd x3, even x1
        Assert.False(moduli.barkod_kntr1("1234567890"))         ' lengths 9 to 11 fail
        Assert.False(moduli.barkod_kntr1("40063813339A1"))      ' a letter fails
    End Sub

    <Fact>
    Public Sub Date_texts_for_FoxPro_and_for_display()
        ' dt_to_vfp keeps the zero padding of the text, while f_Date writes month and day without
        ' it.
        Assert.Equal("date(2024,03,07)", moduli.dt_to_vfp("2024-03-07"))
        Assert.Equal("Date(2024,3,7)", moduli.f_Date(New Date(2024, 3, 7)))
        ' The dd-MM-yyyy HH:mm text is rearranged with dots and the time put in brackets.
        Assert.Equal("07.03.2024 (09:05)", moduli.dt_st2("07-03-2024 09:05"))
        ' The seconds are dropped: 09:05:59 comes back as 09:05:00.
        Assert.Equal(New Date(2024, 3, 7, 9, 5, 0), moduli.dt_xml_conv("2024-03-07T09:05:59"))
    End Sub

    <Fact>
    Public Sub Amount_and_key_are_read_from_a_comment()
        Dim key As Integer, amount As Double
        ' The first number in the text is read as the amount (12) and the second as the key (7).
        Assert.True(moduli.txt_to_val("გად:12,ობ:7", key, amount))
        Assert.Equal(12.0, amount)
        Assert.Equal(7, key)
        Assert.True(moduli.txt_to_val("ობ:15", key, amount))    ' no amount: only the key
        Assert.Equal(0.0, amount)
        Assert.Equal(15, key)
        ' Empty text returns False and resets key to 0, even though the previous call left it at
        ' 15.
        Assert.False(moduli.txt_to_val("", key, amount))
        Assert.Equal(0, key)
    End Sub

    <Fact>
    Public Sub Car_number_keeps_its_ends()
        Dim nom As String = " abc-123 "
        ' The caller's string is not changed.
        Assert.Equal("ABC123", moduli.car_nom_conv1(nom))
        Assert.Equal("abc-123", nom)
        ' A four-character number comes back as it was, still in lowercase.
        Assert.Equal("ab12", moduli.car_nom_conv1("ab12"))
    End Sub

    <Fact>
    Public Sub Georgian_text_conversions()
        ' Character 1040 becomes 4304, and other characters pass through.
        Assert.Equal(ChrW(4304) & "x", moduli.conv_geoTimes(ChrW(1040) & "x"))
        Assert.Equal(ChrW(1040) & " ", moduli.conv_geo_times_b(" " & ChrW(4304) & ChrW(10) & "x", 0).Substring(0, 2))
        ' With 848 as the offset, 4304 maps to 192, which is 1040 - 848.
        Assert.Equal(ChrW(192), moduli.conv_geo_times_b(ChrW(4304), 848))
        ' Both 1104 and 1105 map to 4310.
        Assert.Equal(ChrW(4304) & ChrW(4311) & ChrW(4310) & ChrW(4310), moduli.conv_medea(ChrW(1072) & ChrW(1078) & ChrW(1104) & ChrW(1105)))
        Assert.Equal(ChrW(4304) & ChrW(4311) & "A", moduli.con_acadnusx("aTA"))
    End Sub

    <Fact>
    Public Sub Search_in_array_by_row_or_column()
        Dim names() As String = {"x", "y", "y"}
        Dim table(,) As String = {{"1", "kg"}, {"2", "pc"}}
        ' "y" is at indices 1 and 2, and the first match wins. -1 searches a one-dimensional
        ' array.
        Assert.Equal(1, moduli.search_in_array("y", names, -1))
        ' With 1 the search runs down column 1, so "pc" is found in row 1.
        Assert.Equal(1, moduli.search_in_array("pc", table, 1))
        Assert.Equal(-1, moduli.search_in_array("zz", table, 0))
    End Sub

    <Fact>
    Public Sub XElement_becomes_an_XmlNode()
        Dim node As Xml.XmlNode = moduli.XElement_to_xmlNode1(<UNIT><ID>7</ID><NAME>kg</NAME></UNIT>)
        Assert.Equal("UNIT", node.Name)
        Assert.Equal("kg", node("NAME").InnerText)
    End Sub

    ' The routines below read the WayBills stand-in (stubs/serve) and errors.mdb beside the program.
    Private Shared Function Cached(ByVal sql As String) As Object
        Using conn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(Windows.Forms.Application.StartupPath, "errors.mdb"))
            conn.Open()
            Return New OleDb.OleDbCommand(sql, conn).ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub Error_texts_are_cached_in_errors_mdb_from_the_service()
        ' With the cache deleted, baz_add_tbl has to create errors.mdb again and fill it from the
        ' service.
        File.Delete(Path.Combine(Windows.Forms.Application.StartupPath, "errors.mdb"))
        moduli.RS_su1 = "seller1"
        moduli.RS_sp1 = "seller1pass"
        Answering(Sub() moduli.baz_add_tbl())
        Assert.Empty(Messages)
        Assert.Equal("ზედნადები ვერ მოიძებნა", Cached("SELECT TEXT1 FROM ERROR_CODES WHERE ID1=-102"))
        Assert.True(CInt(Cached("SELECT COUNT(*) FROM ERROR_CODES")) > 10)
        Assert.Equal("ოპერაცია არ შესრულდა", moduli.error_val_search("-1", ""))
        ' A code that is not in the cache comes back as itself.
        Assert.Equal("-9999", moduli.error_val_search("-9999", ""))    ' unknown: the code itself
    End Sub

    <Fact>
    Public Sub Reference_lists_come_from_the_service_sorted_by_id()
        moduli.RS_su1 = "seller1"
        moduli.RS_sp1 = "seller1pass"
        ' tr_ekon1 is set to False before siebi fills the shared arrays.
        moduli.tr_ekon1 = False
        moduli.siebi()
        Assert.Equal(13, moduli.saq_ert1.GetLength(0))
        ' As text, "10" sorts before "2".
        Assert.Equal({"1", "10"}, {moduli.saq_ert1(0, 0), moduli.saq_ert1(1, 0)})  ' compared as text
        Assert.Equal("ცალი", moduli.saq_ert1(0, 1))
        Assert.Equal(6, moduli.synotec_tp1.GetLength(0))
        Assert.Equal("4", moduli.synotec_tp1(3, 0))
        Assert.Equal(5, moduli.trans_tp1.GetLength(0))
    End Sub
End Class
