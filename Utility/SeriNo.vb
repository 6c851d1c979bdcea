Namespace Global.SeriNo

    ''' <summary>
    ''' Placeholder serial numbers that board and BIOS makers leave in unfinished machines. A
    ''' hardware code holding one of them is not unique, so P_POS's PcControl adds the computer name.
    ''' </summary>
    Public Class Series

        Public Shared ReadOnly List As New List(Of String) From {
            "To be filled by O.E.M.",
            "Default string",
            "System Serial Number",
            "Base Board Serial Number",
            "Not Applicable",
            "Not Specified",
            "0123456789",
            "123456789",
            "00000000"
        }

    End Class

End Namespace
