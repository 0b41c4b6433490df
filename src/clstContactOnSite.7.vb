Imports System.Data.SqlClient

Partial Friend NotInheritable Class clstContactOnSite

	''' <summary>
	'''	Insert a record into tContactOnSite on its own connection and return the new ContactOnSiteID
	''' </summary>
	Friend Shared Function Insert(ByVal dtContactOnSiteDate As Date, _
			ByVal lngContactID As Long, _
			ByVal blnContactOnSiteIsOnSite As Boolean, _
			ByVal blnContactOnSiteIsActive As Boolean) As Decimal
		Try
			Using scConnection As New SqlConnection(gConnectionString)
				scConnection.Open()
				Using cmdInsert As New SqlCommand("INSERT INTO [tContactOnSite] ([ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive]) VALUES (@ContactOnSiteDate, @ContactID, @ContactOnSiteIsOnSite, @ContactOnSiteIsActive)", scConnection)
					cmdInsert.Parameters.Add("@ContactOnSiteDate", SqlDbType.DateTime).Value = dtContactOnSiteDate
					cmdInsert.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = lngContactID
					cmdInsert.Parameters.Add("@ContactOnSiteIsOnSite", SqlDbType.Bit).Value = blnContactOnSiteIsOnSite
					cmdInsert.Parameters.Add("@ContactOnSiteIsActive", SqlDbType.Bit).Value = blnContactOnSiteIsActive
					cmdInsert.ExecuteNonQuery()
				End Using
				Using cmdIdentity As New SqlCommand("SELECT @@Identity", scConnection)
					Return CDec(cmdIdentity.ExecuteScalar)
				End Using
			End Using
		Catch ex As Exception
			Throw New System.ApplicationException( _
			   "clstContactOnSite.Insert: Error inserting record to table ""tContactOnSite"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	'''	Update an existing record in tContactOnSite on its own connection
	''' </summary>
	''' <param name="decContactOnSiteID">Unique ID: Primary Key</param>
	''' <param name="aspParams">Parameter Array of updatable fields</param>
	Friend Shared Sub Update(ByVal decContactOnSiteID As Decimal, _
			ByVal ParamArray aspParams As SqlParameter())
		Using scConnection As New SqlConnection(gConnectionString)
			scConnection.Open()
			Update(scConnection, Nothing, decContactOnSiteID, aspParams)
		End Using
	End Sub

End Class
