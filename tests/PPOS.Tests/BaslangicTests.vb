Imports System.Reflection
Imports P_POS
Imports Xunit

''' <summary>
''' Calls MyApplication's non-public OnCreateMainForm by reflection, without running the
''' application, and checks that the non-public MainForm it sets is the default AnaFrm instance,
''' which owns its Tile_Control.
''' </summary>
Public Class BaslangicTests
    <Fact>
    Public Sub Start_MakesTheDefaultAnaFrmTheMainForm()
        Dim app As New P_POS.My.MyApplication()
        Dim bayrak = BindingFlags.Instance Or BindingFlags.NonPublic
        GetType(P_POS.My.MyApplication).GetMethod("OnCreateMainForm", bayrak).Invoke(app, Nothing)
        Dim ana = app.GetType().GetProperty("MainForm", bayrak).GetValue(app)
        Try
            Assert.IsType(Of AnaFrm)(ana)
            ' The instance the rest of the program reaches as AnaFrm.
            Assert.Same(P_POS.My.MyProject.Forms.AnaFrm, ana)
            Assert.Same(CType(ana, AnaFrm), Uzerinde(CType(ana, AnaFrm), "Tile_Control").FindForm())
        Finally
            GonderimiDurdur()
            ' Cleared so that later tests reaching My.Forms.AnaFrm get a new form instead of this
            ' one.
            P_POS.My.MyProject.Forms.AnaFrm = Nothing
        End Try
    End Sub
End Class
