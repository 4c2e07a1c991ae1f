Imports System.Data.SqlClient
Imports SPICS.Utility
Imports SPICS.EXLNET
Imports SPICS.Resources
Imports SPICS.Utility.Backup
Imports log4net


Partial Public Class frmMain_DALTETEC
    Inherits System.Windows.Forms.Form

#Region "Component Definition"
#End Region

End Class
