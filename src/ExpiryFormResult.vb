''' <summary>
''' How frmExpiredAccount was left. Starts at 1, so an unset result (Nothing) is neither.
''' </summary>
Public Enum ExpiryFormResult
    VOUCHER_ADDED = 1
    CONTINUE_FREE = 2
End Enum
