''' <summary>
''' Singleton that builds outgoing XML for a fis with Utility.Xml. It passes the Gonderilen creation
''' type and the string that FactoryEFatura.BelgeNoSabiti returns for the matching type string.
''' </summary>
Public Class XmlOlustur

    Private Sub New()
    End Sub
    Private Shared _instance As XmlOlustur
    Private Shared ReadOnly [Lock] As New Object

    Public Shared ReadOnly Property GetInstance As XmlOlustur
        Get

            SyncLock [Lock]
                If IsNothing(XmlOlustur._instance) Then
                    XmlOlustur._instance = New XmlOlustur
                End If

                Return XmlOlustur._instance
            End SyncLock

        End Get
    End Property


    ''' <summary>
    ''' BelgeNoSabiti reads the shared Firma, so the result depends on a FactoryEFatura having been
    ''' constructed first.
    ''' </summary>
    Public Function Fatura(fisId As Long) As Utility.XmlDonus
        Return New Utility.Xml(fisId, FactoryEFatura.BelgeNoSabiti(Utility.ConstEBelge.GetInstance.EfaturaStringi), Utility.Enumlar.BelgeOlusturmaTipi.Gonderilen).GetXmlFatura
    End Function


    Public Function Arsiv(fisId As Long) As Utility.XmlDonus
        Return New Utility.Xml(fisId, FactoryEFatura.BelgeNoSabiti(Utility.ConstEBelge.GetInstance.EarsivStringi), Utility.Enumlar.BelgeOlusturmaTipi.Gonderilen).GetXmlArsiv
    End Function

End Class
