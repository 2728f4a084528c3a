' Stand-in for the DAO/Jet database engine, which no registry here serves. It only lets
' UpgradeSupport create its shared engine: nothing calls a member of it, so it has none.

Public Interface DBEngine
End Interface

Public Class DBEngineClass
    Implements DBEngine
End Class
