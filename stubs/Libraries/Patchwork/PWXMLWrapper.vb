' Stand-in for the maker's Patchwork.Libraries.PWXMLWrapper library: the job-type codes that
' frmImportCSVData compares with a job header's OptypeId. Only the three codes the program uses.
Namespace Patchwork.Libraries.PWXMLWrapper

    Public Class PWXMLv4

        ''' <summary>
        ''' Job types of the PWXML header. Sampling results are point values (8); as-applied
        ''' records use the codes above 14, which the map draws as as-applied (15 is scouting).
        ''' </summary>
        Public Enum PWT_OPTYPES
            SAMPLING = 8
            APPLIEDRATE = 16
            HARVEST = 17
        End Enum

    End Class

End Namespace
