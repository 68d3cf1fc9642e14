' Shared constants and Integer-backed enumerations for the FPServer namespace; as a Public Module,
' its members are usable unqualified wherever it is imported, as FPBase and IFPBaseOperations do.
Namespace FPServer
Public Module Declarations

    Public Const KKMToolDriver As Integer = 168

    Public Enum TCountry As Integer
        Bulgaria = 0
        Russia = 1
        Romania = 2
        Kenya = 3
        Malta = 4
        Greece = 5
    End Enum

    ''' <summary>
    ''' Values 0 to 10 index FPBase's driver array, which has 12 slots (bounds 0 to 11), so each
    ''' member maps to a valid slot, e.g. ScaleDevices reads m_FPDriver(2).
    ''' </summary>
    Public Enum TDeviceType As Integer
        FiscalDevices = 0
        DisplayDevices = 1
        ScaleDevices = 2
        NonFiscalDevices0 = 3
        NonFiscalDevices1 = 4
        NonFiscalDevices2 = 5
        NonFiscalDevices3 = 6
        NonFiscalDevices4 = 7
        NonFiscalDevices5 = 8
        NonFiscalDevices6 = 9
        NonFiscalDevices7 = 10
    End Enum

    Public Enum TDiscountType As Integer
        Row = 0
        TotalSum = 1
    End Enum

    Public Enum TEncoding As Integer
        ByDefault = 0
        MIK = 1
        CP866 = 2
        Combined = 3
    End Enum

    ''' <summary>
    ''' NoError is 0, so an unassigned TErrorType variable holds NoError by default.
    ''' </summary>
    Public Enum TErrorType As Integer
        NoError = 0
        TimeOut = 1
        NoConnection = 2
    End Enum

    Public Enum TPayType As Integer
        Cash = 0
        Card = 1
        Account = 2
        Voucher = 3
    End Enum

    Public Enum TReports As Integer
        Z_Report = 0
        X_Report = 1
        EJ_Report = 2
        PeriodReportShort = 3
        PeriodReportLong = 4
        NumberReportShort = 5
        NumberReportLong = 6
    End Enum

End Module
End Namespace
