Namespace Letture

    ''' <summary>
    ''' Layout of the output file: fixed-width fields or CSV.
    ''' </summary>
    Public Enum EnumFormatoFileOutput

        ''' <summary>
        ''' File a lunghezza fissa
        ''' </summary>
        LunghezzaFissa
        CSV

    End Enum

End Namespace
