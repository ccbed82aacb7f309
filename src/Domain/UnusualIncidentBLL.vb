Imports Cylaza.Mediware.CAS.Core

Namespace Cylaza.Mediware.CAS.Domain

    ' The unusual incident reports in the unusual_incident table, with the doctors' names from doctor_master.
    Public Class UnusualIncidentBLL

        Private Const COLUMNS As String = "uid_dateofinci, uid_dateofreport, uic_incidesc, uic_inciimmremacttaken, " & _
            "uic_hsdocode, uic_regidocode, uic_attsedocode, uic_sractionapp, uic_srcauseinci, uic_srincirepeated, " & _
            "uic_srindresposible, uic_srfurcomments, uic_srnureducomments"
        Private Const VALUES As String = "@inci, @report, @desc, @action, @hsdo, @regido, @attsedo, " & _
            "@sraction, @srcause, @srrepeated, @srresponsible, @srfurther, @srcomments"

        ' Inserts the report with the hospital and user codes and returns its new serial number; "" when nothing was saved.
        Public Function SaveIncident(ByVal objDto As UnusualIncidentDto) As String
            Dim slno As Object = Scalar(FieldsCommand("INSERT INTO unusual_incident (mh_code, us_code, " & COLUMNS & ") " & _
                "VALUES (@mh, @us, " & VALUES & ") RETURNING uin_slno", objDto, "mh", objDto.mh_code, "us", objDto.US_Code))
            Return If(slno Is Nothing, "", slno.ToString())
        End Function

        ' Updates report objDto.UIN_SLNO with the form's fields; True when the report was there.
        Public Function Updateincdent(ByVal objDto As UnusualIncidentDto) As Boolean
            Return Scalar(FieldsCommand("UPDATE unusual_incident SET (" & COLUMNS & ") = (" & VALUES & ") " & _
                "WHERE uin_slno::text = @slno RETURNING uin_slno", objDto, "slno", objDto.UIN_SLNO)) IsNot Nothing
        End Function

        ' The one report of that serial number, with the names of its doctor, registrar and physician.
        Public Function LoadReports(ByVal slno As String) As DataTable
            Return Fill(Command("SELECT i.*, h.do_name AS Hsdoc, r.do_name AS Registrar, p.do_name AS Physician " & _
                "FROM unusual_incident i LEFT JOIN doctor_master h ON h.do_code = i.uic_hsdocode " & _
                "LEFT JOIN doctor_master r ON r.do_code = i.uic_regidocode LEFT JOIN doctor_master p ON p.do_code = i.uic_attsedocode " & _
                "WHERE i.uin_slno::text = @slno", "slno", slno))
        End Function

        ' The reports of that incident day and that report day; a date left at its default does not filter.
        Public Function GetIncdentReports(ByVal dateOfIncident As Date, ByVal dateOfReport As Date) As DataTable
            Return Fill(Command("SELECT i.uin_slno, i.uid_dateofinci, i.uid_dateofreport, i.uic_incidesc, p.do_name AS doc_name " & _
                "FROM unusual_incident i LEFT JOIN doctor_master p ON p.do_code = i.uic_attsedocode " & _
                "WHERE (@inci::date IS NULL OR i.uid_dateofinci::date = @inci::date) " & _
                "AND (@report::date IS NULL OR i.uid_dateofreport::date = @report::date) ORDER BY i.uin_slno", _
                "inci", DateOrNull(dateOfIncident), "report", DateOrNull(dateOfReport)))
        End Function

        ' The doctors whose name holds that text, for the form's doctor boxes.
        Public Function GetDoctors(ByVal name As String) As DataTable
            Return Fill(Command("SELECT do_code, do_name FROM doctor_master WHERE do_name ILIKE '%' || @name || '%' ORDER BY do_name", "name", name))
        End Function

        Private Function FieldsCommand(ByVal sql As String, ByVal objDto As UnusualIncidentDto, ByVal ParamArray nameValues() As Object) As Npgsql.NpgsqlCommand
            With objDto
                Return Command(sql, nameValues.Concat(New Object() {"inci", .UID_DATEOFINCI, "report", .UID_DATEOFREPORT,
                    "desc", .UIC_INCIDESC, "action", .UIC_INCIIMMREMACTTAKEN,
                    "hsdo", .UIC_HSDOCODE, "regido", .UIC_REGIDOCODE, "attsedo", .UIC_ATTSEDOCODE,
                    "sraction", .UIC_SRACTIONAPP, "srcause", .UIC_SRCAUSEINCI, "srrepeated", .UIC_SRINCIREPEATED,
                    "srresponsible", .UIC_SRINDRESPOSIBLE, "srfurther", .UIC_SRFURCOMMENTS, "srcomments", .UIC_SRNUREDUCOMMENTS}).ToArray())
            End With
        End Function

        Private Function DateOrNull(ByVal value As Date) As Object
            Return If(value = Nothing, CObj(DBNull.Value), value)
        End Function

    End Class

End Namespace
