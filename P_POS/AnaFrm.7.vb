' Sets one formatting culture for the whole process before the form's controls are built: the
' constructor takes the culture named by the Language app setting, forces dot decimals, comma
' grouping and dd.MM.yyyy dates, then applies it to the UI thread, the WinForms application and
' later threads. The WithEvents fields let the workers and timers declared here raise handled
' events.
Partial Public Class AnaFrm
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents LOGBOSALT_WORK As System.ComponentModel.BackgroundWorker
    Friend WithEvents MERKEZ_PAKET_WORK As System.ComponentModel.BackgroundWorker

    Friend WithEvents YAZ_WORK As System.ComponentModel.BackgroundWorker
    Friend WithEvents YAZ_KOTROL_TIMMER As System.Windows.Forms.Timer
    Friend WithEvents BAGLANTI_YOKSA_KAPAT As System.Windows.Forms.Timer
    Friend WithEvents MERKEZ_PAKET_TIMMER As System.Windows.Forms.Timer
    Friend WithEvents NorsatiaPaketTimer As Timer
    Friend WithEvents NorsatiaPaketBck As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnBos As System.Windows.Forms.Button
    Friend WithEvents NORSATIA_YOGUN As DevExpress.XtraEditors.TileItem
    Friend WithEvents NORSATIA_ACIK As DevExpress.XtraEditors.TileItem
    Friend WithEvents NORSATIA_KAPALI As DevExpress.XtraEditors.TileItem

    Sub New()
        Dim culture As System.Globalization.CultureInfo
        ' Needs a Language key holding a valid culture name; a missing key makes ToString fail on
        ' Nothing, and an unknown name throws.
        culture = System.Globalization.CultureInfo.CreateSpecificCulture(System.Configuration.ConfigurationManager.AppSettings("Language").ToString())
        ' Replaces the language's own separators, so 1234.5 always displays as 1,234.5.
        culture.NumberFormat.NumberDecimalSeparator = "."
        culture.NumberFormat.NumberGroupSeparator = ","

        culture.NumberFormat.CurrencyDecimalSeparator = "."
        culture.NumberFormat.CurrencyGroupSeparator = ","

        culture.DateTimeFormat.DateSeparator = "."
        culture.DateTimeFormat.ShortDatePattern = "dd.MM.yyyy"
        culture.DateTimeFormat.LongDatePattern = "d MMMM yyyy dddd"

        ' This happens before InitializeComponent, so the controls created there already format
        ' with this culture.
        System.Threading.Thread.CurrentThread.CurrentUICulture = culture
        System.Threading.Thread.CurrentThread.CurrentCulture = culture

        System.Windows.Forms.Application.CurrentCulture = culture
        System.Globalization.CultureInfo.DefaultThreadCurrentCulture = culture
        System.Globalization.CultureInfo.DefaultThreadCurrentUICulture = culture
        InitializeComponent()
    End Sub
End Class
