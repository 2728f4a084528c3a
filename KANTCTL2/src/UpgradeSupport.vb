' Holds one shared DAO database engine instance for the module's callers.
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic


Module UpgradeSupport
	Friend DAODBEngine_definst As DAO.DBEngine = New DAO.DBEngineClass
End Module
