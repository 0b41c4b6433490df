Imports System.Data.SqlClient
Imports TorsaNo

''' <summary>
''' Rules of the data classes that hold before any connection is used.
''' </summary>
Public Class DataClassRuleTests

    <Fact>
    Public Sub UpdateRefusesAParameterWithoutItsLeadingAt()
        Dim ex = Assert.Throws(Of ApplicationException)(Sub() clstContactOnSite.Update(Nothing, Nothing, 1D, New SqlParameter("ContactOnSiteIsOnSite", False)))
        Assert.Contains("leading '@'", ex.Message)
    End Sub

End Class
