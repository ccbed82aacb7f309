Namespace Cylaza.Mediware.CAS.Core

    ' One unusual incident report, as the page fills it for UnusualIncidentBLL.
    Public Class UnusualIncidentDto
        ''' <summary>
        ''' Written only on insert: SaveIncident sends mh_code and US_Code, while Updateincdent
        ''' leaves both as they are stored.
        ''' </summary>
        Public Property mh_code As String
        Public Property US_Code As String
        ''' <summary>
        ''' Updateincdent and LoadReports compare this with uin_slno cast to text, so it must be the
        ''' bare digits that SaveIncident returned, e.g. "42".
        ''' </summary>
        Public Property UIN_SLNO As String
        ''' <summary>
        ''' Both dates are sent as they stand; only GetIncdentReports treats a default Date as no
        ''' filter.
        ''' </summary>
        Public Property UID_DATEOFINCI As Date
        Public Property UID_DATEOFREPORT As Date
        Public Property UIC_INCIDESC As String
        Public Property UIC_INCIIMMREMACTTAKEN As String
        Public Property UIC_HSDOCODE As String
        Public Property UIC_REGIDOCODE As String
        Public Property UIC_ATTSEDOCODE As String
        Public Property UIC_SRACTIONAPP As String
        Public Property UIC_SRCAUSEINCI As String
        Public Property UIC_SRINCIREPEATED As String
        Public Property UIC_SRINDRESPOSIBLE As String
        Public Property UIC_SRFURCOMMENTS As String
        Public Property UIC_SRNUREDUCOMMENTS As String
    End Class

End Namespace
