Namespace Cylaza.Sysatro.CAS.Domain

    Public Class GeneralStoreBLL
    End Class

End Namespace
