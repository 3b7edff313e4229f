' Entity type that adds no members to the Z01I01V01.Entity.T070SigStgMst class it inherits.
Option Explicit On
Option Strict On

Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper
Imports Byd.Connection
Imports Byd.Connection.DBHelper

Public Class EntT070SigStgMst
    Inherits Z01I01V01.Entity.T070SigStgMst

End Class
