''' <summary>
''' Chooses an IEfatura implementation from a shared Firmalar value and supplies, through the shared
''' BelgeNoSabiti, a per-Firma string for a document type. Each construction sets the choice again:
''' a Gonderici with EFis forces one fixed value, and otherwise E_FATURA_FIRMA is read from
''' FIRMASABITLERI. Instance and InstanceKotrol map that value to a GetInstance call that receives
''' FactoryFatura's Gonderici.
''' </summary>
Public Class FactoryEFatura

    ''' <summary>
    ''' Shared across instances, so every New overwrites it for all callers. Before any construction
    ''' it holds the enum's default value.
    ''' </summary>
    Public Shared Firma As Utility.Enumlar.Firmalar

    ''' <summary>
    ''' Example: for a Firma that uses SeriNo and a tip equal to EfaturaStringi, the result is the
    ''' first FaturaSerileri entry. Cases that yield "_ID" or String.Empty ignore tip.
    ''' </summary>
    Public Shared Function BelgeNoSabiti(ByVal tip As String) As String
        Dim s As String

        Select Case Firma
            Case Utility.Enumlar.Firmalar.DigitalPlanet
                s = "_ID"

            Case Utility.Enumlar.Firmalar.Edm
                s = SeriNo(tip)

            Case Utility.Enumlar.Firmalar.TurkKep
                s = String.Empty

            Case Utility.Enumlar.Firmalar.KolaySoft
                s = String.Empty

            Case Utility.Enumlar.Firmalar.Uyumsoft
                s = SeriNo(tip)

            Case Utility.Enumlar.Firmalar.Bien
                s = SeriNoBien(tip)

            Case Utility.Enumlar.Firmalar.Super
                s = SeriNo(tip)

            Case Else
                s = "_ID"
        End Select

        Return s
    End Function

    ''' <summary>
    ''' Checks EarsivStringi first, then EfaturaStringi. Any other tip, or a matching tip whose
    ''' series list is empty, gives String.Empty.
    ''' </summary>
    Private Shared Function SeriNo(ByVal tip As String) As String

        If tip = Utility.ConstEBelge.GetInstance.EarsivStringi AndAlso FactoryFatura.GetInstance.Gonderici.ArsivSerileri.Count > 0 Then
            Return FactoryFatura.GetInstance.Gonderici.ArsivSerileri.Item(0)

        ElseIf tip = Utility.ConstEBelge.GetInstance.EfaturaStringi AndAlso FactoryFatura.GetInstance.Gonderici.FaturaSerileri.Count > 0 Then
            Return FactoryFatura.GetInstance.Gonderici.FaturaSerileri.Item(0)
        End If

        Return String.Empty
    End Function

    ''' <summary>
    ''' Uses the same tip test as SeriNo but returns the series stored in Sabitler.ESeriNolar
    ''' instead of the Gonderici lists.
    ''' </summary>
    Private Shared Function SeriNoBien(ByVal tip As String) As String
        If tip = Utility.ConstEBelge.GetInstance.EarsivStringi Then
            Return Sabitler.ESeriNolar.Earsiv

        ElseIf tip = Utility.ConstEBelge.GetInstance.EfaturaStringi Then
            Return Sabitler.ESeriNolar.Efatura

        End If

        Return String.Empty
    End Function


    Public Sub New()
        ' EFis overrides the stored setting, so the database is not queried in that case.
        If FactoryFatura.GetInstance.Gonderici.EFis Then
            Firma = Utility.Enumlar.Firmalar.Bien
        Else
            Dim sql = "SELECT E_FATURA_FIRMA FROM FIRMASABITLERI"
            Firma = Utility.DataLayer.GetInstance.GetInt(sql).Value
        End If
    End Sub

    ''' <summary>
    ''' Any exception from a GetInstance call is swallowed and Nothing is returned, which the
    ''' callers here check with IsNothing.
    ''' </summary>
    Public Function Instance() As IEfatura

        Try
            Select Case Firma
                Case Utility.Enumlar.Firmalar.DigitalPlanet
                    Return DigitalPlanet.GetInstance(FactoryFatura.GetInstance.Gonderici)

                Case Utility.Enumlar.Firmalar.Edm
                    Return Edm.GetInstance(FactoryFatura.GetInstance.Gonderici)

                Case Utility.Enumlar.Firmalar.TurkKep
                    Return TurkKep.GetInstance(FactoryFatura.GetInstance.Gonderici)

                Case Utility.Enumlar.Firmalar.KolaySoft
                    Return KolaySoft.GetInstance(FactoryFatura.GetInstance.Gonderici)

                Case Utility.Enumlar.Firmalar.Uyumsoft
                    Return Uyumsoft.GetInstance(FactoryFatura.GetInstance.Gonderici)

                Case Utility.Enumlar.Firmalar.Bien
                    Return Bien.GetInstance(FactoryFatura.GetInstance.Gonderici)

                Case Utility.Enumlar.Firmalar.Super
                    Return Super.GetInstance(FactoryFatura.GetInstance.Gonderici)

                ' Firma values without their own case fall back to the same implementation as the
                ' first case.
                Case Else
                    Return DigitalPlanet.GetInstance(FactoryFatura.GetInstance.Gonderici)
            End Select
        Catch ex As Exception

        End Try

        Return Nothing


    End Function

    ''' <summary>
    ''' Makes the same selection as Instance, but a failure returns a BosEfaturaFirmasi whose
    ''' ErrorMessage holds the exception's HResult instead of Nothing.
    ''' </summary>
    Public Function InstanceKotrol() As IEfatura

        Try
            Select Case Firma
                Case Utility.Enumlar.Firmalar.DigitalPlanet
                    Return DigitalPlanet.GetInstance(FactoryFatura.GetInstance.Gonderici)

                Case Utility.Enumlar.Firmalar.Edm
                    Return Edm.GetInstance(FactoryFatura.GetInstance.Gonderici)

                Case Utility.Enumlar.Firmalar.TurkKep
                    Return TurkKep.GetInstance(FactoryFatura.GetInstance.Gonderici)

                Case Utility.Enumlar.Firmalar.KolaySoft
                    Return KolaySoft.GetInstance(FactoryFatura.GetInstance.Gonderici)

                Case Utility.Enumlar.Firmalar.Uyumsoft
                    Return Uyumsoft.GetInstance(FactoryFatura.GetInstance.Gonderici)

                Case Utility.Enumlar.Firmalar.Bien
                    Return Bien.GetInstance(FactoryFatura.GetInstance.Gonderici)

                Case Utility.Enumlar.Firmalar.Super
                    Return Super.GetInstance(FactoryFatura.GetInstance.Gonderici)

                Case Else
                    Return DigitalPlanet.GetInstance(FactoryFatura.GetInstance.Gonderici)
            End Select
        Catch ex As Exception
            Return New BosEfaturaFirmasi() With {.ErrorMessage = ex.HResult}
        End Try


    End Function


End Class
