Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports Entegrasyon
Imports Entegrasyon.PAKET_ENTEGRASYON
Imports Newtonsoft.Json
Imports P_POS.AyarlarFrm

Partial Public Class PaketServisFrm
    Inherits System.Windows.Forms.Form

End Class

''' <summary>
''' Holds a grid row's selection state in two public fields with no validation, so callers must keep
''' them consistent.
''' </summary>
Friend Class SeciliSatir
    Public Varmi As Boolean
    ''' <summary>
    ''' Starts at -1 and Varmi at False, until a row is stored.
    ''' </summary>
    Public Satir As Integer = -1
End Class
