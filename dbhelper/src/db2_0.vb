' Applies a fixed series of schema changes to a SQL Server database. Each step checks syscolumns
' or sysobjects and adds a column or creates a table only when it is absent, so a repeated Start
' leaves existing structures alone. All steps run in the listed order on the one command given to
' the constructor, and an exception stops Start with the earlier steps already applied. Partway
' through, Department rows are migrated by folding DepChild into Department. The result is the sum
' of the counts reported by the schema steps' ExecuteNonQuery calls.
Imports System.Collections.Generic
Imports System.Data.Common
Imports System.Data.SqlClient
Friend Class db2_0
	''' <summary>
	''' The command is not checked for Nothing, so a missing command surfaces as an exception at the
	''' first use in Start.
	''' </summary>
	Private cmd As DbCommand = Nothing
	Public Sub New(ByVal cmd As DbCommand)
		Me.cmd = cmd
	End Sub

	''' <summary>
	''' This method expects a command with an open connection to SQL Server, because the Department
	''' step casts its reader to SqlDataReader and that cast throws for any other provider.
	''' </summary>
	Public Function Start() As Integer
        Dim li As Integer = 0
        ' The unique index PK_ID sits in the same begin/end block as the new identity column, so
        ' it is created only in the run that adds ID.
        cmd.CommandText = "if not exists(select name from syscolumns" & _
            " where id = object_id('Person') and name='ID'" & _
            ")begin " & _
            " alter table [Person] add [ID] [bigint] IDENTITY (1, 1) NOT NULL  " & _
            " CREATE  UNIQUE  INDEX [PK_ID] ON [Person]([ID]) ON [PRIMARY]" & _
            " End"
        ' Each schema step adds its ExecuteNonQuery result to li, while the Department updates
        ' further down are not counted.
        li += cmd.ExecuteNonQuery()

        ' Person_FingerImage is created only when no user table with that name exists; EmployeeID
        ' is its primary key, and it starts with two image columns and two finger columns.
        cmd.CommandText = "if not exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[Person_FingerImage]') " & _
            "and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
            "CREATE TABLE [dbo].[Person_FingerImage] ( " & _
            "[PID] [bigint] IDENTITY (1, 1) NOT NULL , " & _
            "[EmployeeID] [nvarchar] (450) COLLATE Chinese_PRC_CI_AS NOT NULL PRIMARY KEY, " & _
            " [Image01] [image] NULL , " & _
            " [Image02] [image] NULL , " & _
            "[Finger01] [image] NULL , " & _
            "[Finger02] [image] NULL , " & _
            "[FingerAmount] [int] Not Null, " & _
            " [FingerCheckSum] [int] Not Null,  " & _
            " ) ON [PRIMARY] " & _
            "TEXTIMAGE_ON [PRIMARY]"
        li += cmd.ExecuteNonQuery()

        ' Only Finger03 is looked up, so when it exists the whole batch of Finger03–Finger10 and
        ' Image03–Image10 is skipped without checking the other columns.
        cmd.CommandText = "if not exists(select name from syscolumns" & _
            " where id = object_id('Person_FingerImage') and name='Finger03'" & _
            ")begin " & _
            " alter table [Person_FingerImage] add " & _
            " [Finger03] [image] NULL , " & _
            "[Finger04] [image] NULL , " & _
            "[Finger05] [image] NULL , " & _
            "[Finger06] [image] NULL , " & _
            "[Finger07] [image] NULL , " & _
            "[Finger08] [image] NULL , " & _
            "[Finger09] [image] NULL , " & _
            "[Finger10] [image] NULL , " & _
            "[Image03] [image] NULL , " & _
            "[Image04] [image] NULL , " & _
            "[Image05] [image] NULL , " & _
            "[Image06] [image] NULL , " & _
            "[Image07] [image] NULL , " & _
            "[Image08] [image] NULL , " & _
            "[Image09] [image] NULL , " & _
            "[Image10] [image] NULL " & _
            " End"
        li += cmd.ExecuteNonQuery()

        cmd.CommandText = "if not exists(select name from syscolumns" & _
            " where id = object_id('AutoRegUser') and name='TargetTerminal'" & _
            ")begin " & _
            " alter table [AutoRegUser] add " & _
            "[TargetTerminal] [nvarchar] (500) COLLATE Chinese_PRC_CI_AS NULL " & _
            " End"
        li += cmd.ExecuteNonQuery()

        ' Adding the ID identity column and dropping PK_AutoRegUser happen in one block, so the
        ' constraint is dropped only in the run that adds ID.
        cmd.CommandText = "if not exists(select name from syscolumns" & _
            " where id = object_id('AutoRegUser') and name='ID'" & _
            ")begin " & _
            " alter table [AutoRegUser] add " & _
            "[ID] [bigint] IDENTITY (1, 1) NOT NULL " & _
            " alter table AutoRegUser drop constraint PK_AutoRegUser " & _
            " End"
        li += cmd.ExecuteNonQuery()



        ' NOT NULL columns are given a default here and below, so SQL Server can fill existing
        ' rows with that value when the column is added.
        cmd.CommandText = "if not exists(select name from syscolumns" & _
           " where id = object_id('DoorLog') and name='IsExported'" & _
           ")begin " & _
           " alter table [DoorLog] add " & _
           "[IsExported] [bit] Default(0) NOT NULL " & _
           " End"
        li += cmd.ExecuteNonQuery()

        cmd.CommandText = "if not exists(select name from syscolumns" & _
           " where id = object_id('Door') and name='IsTA'" & _
           ")begin " & _
           " alter table [Door] add " & _
           "[IsTA] [bit] Default(0) NOT NULL " & _
           " End"
        li += cmd.ExecuteNonQuery()

        ' IsDeleted and ModifyDate are added together and keyed on IsDeleted; existing rows
        ' receive getdate() from the moment of the upgrade as their ModifyDate.
        cmd.CommandText = "if not exists(select name from syscolumns" & _
           " where id = object_id('Person') and name='IsDeleted'" & _
           ")begin " & _
           " alter table [Person] add " & _
           "[IsDeleted] [bit] DEFAULT (0) NOT NULL ,[ModifyDate] [datetime] DEFAULT (getdate()) NOT NULL" & _
           " End"
        li += cmd.ExecuteNonQuery()

        cmd.CommandText = "if not exists(select name from syscolumns" & _
            " where id = object_id('DoorLog') and name='FkeyID'" & _
            ")begin " & _
            " alter table [DoorLog] add " & _
            "[FKeyID] [int] Default(0) NOT NULL " & _
            " End"
        li += cmd.ExecuteNonQuery()

        cmd.CommandText = "if not exists(select name from syscolumns" & _
            " where id = object_id('Terminal') and name='IsAlive'" & _
            ")begin " & _
            " alter table [Terminal] add " & _
            "[IsAlive] [bit] Default(0) NOT NULL " & _
            " End"
        li += cmd.ExecuteNonQuery()

        cmd.CommandText = "if not exists(select name from syscolumns" & _
            " where id = object_id('PersonFloorAccession') and name='LiftData'" & _
            ")begin " & _
            " alter table [PersonFloorAccession] add " & _
            "[LiftData] [varbinary] (1000) NULL  " & _
            " End"
        li += cmd.ExecuteNonQuery()

        ' The four sysPara_PhoneID columns are added as a group only when Note is absent.
        cmd.CommandText = "if not exists(select name from syscolumns" & _
            " where id = object_id('sysPara_PhoneID') and name='Note'" & _
            ")begin " & _
            " alter table [sysPara_PhoneID] add " & _
            "[Note] [nvarchar] (500) NULL, " & _
            " [Flag] [int] DEFAULT (0) NOT NULL," & _
            "[PersonalPassword] [nvarchar] (100) NULL," & _
            "[EmployeeID] [nvarchar] (500) NULL" & _
            " End"
        li += cmd.ExecuteNonQuery()

        cmd.CommandText = "if not exists(select name from syscolumns" & _
            " where id = object_id('Door') and name='FireGroupID'" & _
            ")begin " & _
            " alter table [Door] add " & _
            "[FireGroupID] [int] Default(0) NOT NULL " & _
            " End"
        li += cmd.ExecuteNonQuery()


        cmd.CommandText = "if not exists(select name from syscolumns" & _
            " where id = object_id('Person') and name='PersonGroupID'" & _
            ")begin " & _
            " alter table [Person] add " & _
            "[PersonGroupID] [int] Default(0) NOT NULL " & _
            " End"
        li += cmd.ExecuteNonQuery()


        cmd.CommandText = "if not exists(select name from syscolumns" & _
            " where id = object_id('Terminal') and name='IsTA'" & _
            ")begin " & _
            " alter table [Terminal] add " & _
            "[IsTA] [bit] Default(0) NOT NULL " & _
            " End"
        li += cmd.ExecuteNonQuery()

        ' Keyed on IP, this adds four Terminal columns at once; existing rows get an empty string
        ' for IP and SerialNo and 0 for Port and TerminalType.
        cmd.CommandText = "if not exists(select name from syscolumns" & _
          " where id = object_id('Terminal') and name='IP'" & _
          ")begin " & _
          " alter table [Terminal] add " & _
          "[IP] [nvarchar] (50) Default('') NOT NULL, " & _
          "[SerialNo] [nvarchar] (100) Default('') NOT NULL, " & _
          "[Port] [int]  Default(0) NOT NULL ," & _
          "[TerminalType] [int] Default(0) NOT NULL " & _
          " End"
        li += cmd.ExecuteNonQuery()


        cmd.CommandText = "if not exists(select name from syscolumns" & _
         " where id = object_id('Person') and name='FaceData'" & _
         ")begin " & _
         " alter table [Person] add " & _
         "[FaceData] [text] NULL " & _
         " End"
        li += cmd.ExecuteNonQuery()

        cmd.CommandText = "if not exists(select name from syscolumns" & _
             " where id = object_id('DIOAlarm') and name='OutputRelayType'" & _
             ")begin " & _
             " alter table [DIOAlarm] add " & _
             "[OutputRelayType] [int] Default(0) NOT NULL " & _
             " End"
        li += cmd.ExecuteNonQuery()

        ' All five DIOAlarm notification columns depend on the PlaySound check alone.
        cmd.CommandText = "if not exists(select name from syscolumns" & _
            " where id = object_id('DIOAlarm') and name='PlaySound'" & _
            ")begin " & _
            " alter table [DIOAlarm] add " & _
            "[PlaySound] [bit] Default(0) NOT NULL, " & _
            "[SendEmail] [bit] Default(0) NOT NULL, " & _
            "[SendSMS] [bit] Default(0) NOT NULL, " & _
            "[OpenOtherApp] [bit] Default(0) NOT NULL, " & _
            "[OtherAppPath] [nvarchar](500) Default('') NOT NULL " & _
            " End"
        li += cmd.ExecuteNonQuery()


        cmd.CommandText = "if not exists(select name from syscolumns" & _
            " where id = object_id('Person') and name='UpdateState'" & _
            ")begin " & _
            " alter table [Person] add " & _
            "[UpdateState] [int] Default(0) NOT NULL " & _
            " End"
        li += cmd.ExecuteNonQuery()

        cmd.CommandText = "if not exists(select name from syscolumns" & _
           " where id = object_id('Terminal') and name='Department'" & _
           ")begin " & _
           " alter table [Terminal] add " & _
           "[Department] [nvarchar](500) NULL " & _
           " End"
        li += cmd.ExecuteNonQuery()

        ' Every qualifying row is first buffered into three parallel lists, and the reader is
        ' closed before any update, because the same command cannot run another statement while
        ' its reader is open.
        cmd.CommandText = "select * from Department where DepChild<>''"
        Dim reader As SqlDataReader = DirectCast(cmd.ExecuteReader(), SqlDataReader)
        Dim listDep As New List(Of String)()
        Dim listDepChild As New List(Of String)()
        Dim listDepartmentID As New List(Of Long)()
        While reader.Read()
            ' Backslashes are stripped from both parts so the only one left is the separator added
            ' below; for example, Department "Sales" with DepChild "No\rth" becomes "Sales\North".
            Dim dep As String = reader("Department").ToString().Replace("\", "")
            Dim depchild As String = reader("DepChild").ToString().Replace("\", "")
            listDep.Add(dep)
            listDepChild.Add(depchild)
            listDepartmentID.Add(CLng(reader("DepartmentID")))
        End While
        reader.Close()
        For i As Integer = 0 To listDep.Count - 1
            Dim strdepchild As String = listDepChild(i)
            Dim strdep As String = listDep(i)
            ' A row whose parts are empty after stripping is skipped and keeps its DepChild, so it
            ' is selected again on the next run.
            If String.IsNullOrEmpty(strdep) Then
                Continue For
            End If
            If String.IsNullOrEmpty(strdepchild) Then
                Continue For
            End If
            strdep = strdep + "\" + strdepchild
            ' Clearing DepChild means a later run no longer selects this row; the department text
            ' goes in as a parameter, while the numeric ID is concatenated.
            cmd.CommandText = "update Department set Department=@Department,DepChild='' where DepartmentID=" + listDepartmentID(i).ToString()
            Dim depParam As DbParameter = cmd.CreateParameter()
            depParam.ParameterName = "@Department"
            depParam.DbType = DbType.String
            depParam.Value = strdep
            cmd.Parameters.Add(depParam)
            cmd.ExecuteNonQuery()
            ' The parameter is removed after each execute so the next iteration does not add a
            ' second @Department to the same command.
            cmd.Parameters.Remove(depParam)
        Next

        ' The schema steps resume after the Department migration and keep adding to li.
        cmd.CommandText = "if not exists(select name from syscolumns" & _
          " where id = object_id('Terminal') and name='InOut'" & _
          ")begin " & _
          " alter table [Terminal] add " & _
          "[InOut] int NULL " & _
          " End"
        li += cmd.ExecuteNonQuery()

        cmd.CommandText = "if not exists(select name from syscolumns" & _
          " where id = object_id('DIOAlarm') and name='EmailAddress'" & _
          ")begin " & _
          " alter table [DIOAlarm] add " & _
          "[EmailAddress] nvarchar(500) NULL , " & _
          "[SMSDevice] nvarchar(50) NULL , " & _
          "[SMSAddress] nvarchar(500) NULL " & _
          " End"
        li += cmd.ExecuteNonQuery()

        Return li
	End Function


End Class
