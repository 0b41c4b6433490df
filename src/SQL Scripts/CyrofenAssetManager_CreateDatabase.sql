CREATE DATABASE [TorsaNo] ON PRIMARY
(NAME = N'TorsaNo', FILENAME = N'C:\Program Files (x86)\Microsoft SQL Server\MSSQL.1\MSSQL\DATA\TorsaNo.mdf')
LOG ON
(NAME = N'TorsaNo_log', FILENAME = N'C:\Program Files (x86)\Microsoft SQL Server\MSSQL.1\MSSQL\DATA\TorsaNo_log.ldf')
GO
