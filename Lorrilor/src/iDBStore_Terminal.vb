' Continues the data-store contract with per-table operations, from terminals and schedules
' through people, logs, maps, roles, operators, elevator floors and function keys. Many tables
' share one shape: Add, Update and Delete take an entity or an ID list, IsExist checks take an
' entity, and Load methods return a DataTable for an optional FindStr that defaults to empty.
' Paged loaders share one signature and hand the row total back through a ByRef TotalCount.
' Entities come from the DBData namespace, and batch inputs use TaldaLia's IEntity.
Imports TaldaLia
Imports TaldaLia.Define
Imports TaldaLia.Entity

Partial Public Interface iDBStore
#Region "Terminal表的操作"
    ''' <summary>
    ''' Terminal members answer with Boolean flags. The time set, time zone, holiday, door and group
    ''' members return Integer, so callers must not treat the two kinds of result alike.
    ''' </summary>
    Function IsExistTerminal(ByVal Ter As TerminalEntity) As Boolean

    Function AddTerminal(ByVal Ter As TerminalEntity) As Boolean
    Function UpdateTerminal(ByVal Ter As TerminalEntity) As Boolean
    Function LoadTerminal(Optional ByVal FindStr As String = "") As DataTable
    ''' <summary>
    ''' IDList is passed ByRef, so an implementation may reassign the caller's list variable itself.
    ''' Pass a variable rather than an expression if that reference matters.
    ''' </summary>
    Function DeleteTerminal(ByRef IDList As List(Of Integer)) As Boolean
    Sub ClearTerminal()
#End Region


#Region "时间表操作"
    Function AddTimeSet(ByVal En As DBData.TimeSetEntity) As Integer
    Function UpdateTimeSet(ByVal En As DBData.TimeSetEntity) As Integer
    Function DeleteTimeSet(ByVal IDList As List(Of Integer)) As Integer
    Function LoadTimeSet(Optional ByVal FindStr As String = "") As DataTable
    ''' <summary>
    ''' All three existence checks take a full TimeSetEntity rather than bare values. Whatever
    ''' fields an implementation compares must therefore be set on the entity before the call.
    ''' </summary>
    Function IsExistTimeSetIDorTimeSpan(ByVal En As DBData.TimeSetEntity) As Boolean
    Function IsExistTimeSetTimeSpanExceptID(ByVal En As DBData.TimeSetEntity) As Boolean
    Function IsExistTimeSetID(ByVal En As DBData.TimeSetEntity) As Boolean
#End Region
#Region "时区表操作"
    Function AddTimeZone(ByVal En As DBData.TimeZoneEntity) As Integer
    Function UpdateTimeZone(ByVal En As DBData.TimeZoneEntity) As Integer
    Function DeleteTimeZone(ByVal IDList As List(Of Integer)) As Integer
    Function IsExistTimeZoneID(ByVal En As DBData.TimeZoneEntity) As Boolean
    Function LoadTimeZone(Optional ByVal FindStr As String = "") As DataTable
#End Region

#Region "节日表操作"
    Overloads Function AddHoliday(ByVal En As DBData.HolidayEntity) As Integer
    ''' <summary>
    ''' This overload takes the base IEntity list, so the compiler does not ensure that each element
    ''' is a HolidayEntity. The single-entity overload above is strongly typed.
    ''' </summary>
    Overloads Function AddHoliday(ByVal IEnList As List(Of IEntity)) As Integer
    Function UpdateHoliday(ByVal En As DBData.HolidayEntity) As Integer
    Function DeleteHoliday(ByVal IDList As List(Of Integer)) As Integer
    Function LoadHoliday(Optional ByVal FindStr As String = "") As DataTable
    Function IsExistHolidayIDOrDatetime(ByVal En As DBData.HolidayEntity) As Boolean
    Function IsExistHolidayDatetimeExceptID(ByVal En As DBData.HolidayEntity) As Boolean
    Sub ClearHoliday()
#End Region
#Region "房门表操作"
    Function AddDoor(ByVal En As DBData.DoorEntity) As Integer
    Function UpdateDoor(ByVal En As DBData.DoorEntity) As Integer
    Function DeleteDoor(ByVal IDList As List(Of Integer)) As Integer
    Function IsExistDoorID_or_TIDandDoorIndex(ByVal En As DBData.DoorEntity) As Boolean
    Function IsExistDoorIndexandTerminalIDExceptDoorID(ByVal En As DBData.DoorEntity) As Boolean
    Function LoadDoor(Optional ByVal FindStr As String = "") As DataTable
    ''' <summary>
    ''' Looks a door name up by terminal ID and door index together, with no door ID involved.
    ''' </summary>
    Function LoadDoorName(ByVal TerminalID As Integer, ByVal DoorIndex As Integer) As String
#End Region
#Region "组别表操作"
    Function AddGroup(ByVal En As DBData.GroupEntity) As Integer
    Function UpdateGroup(ByVal En As DBData.GroupEntity) As Integer
    Function DeleteGroup(ByVal IDList As List(Of Integer)) As Integer
    Function IsExistGroupID(ByVal En As DBData.GroupEntity) As Boolean
    Function LoadGroup(Optional ByVal FindStr As String = "") As DataTable
    ''' <summary>
    ''' IsJoinDoor defaults to False. The Detail overloads below accept either one group ID or a
    ''' list of them.
    ''' </summary>
    Function LoadGroupAccession(ByVal GroupID As Integer, Optional ByVal IsJoinDoor As Boolean = False) As DataTable
    Function LoadGroupAccessionDetail(ByVal GroupID As Integer) As DataTable
    Function LoadGroupAccessionDetail(ByVal GroupIDList As List(Of Integer)) As DataTable
    '更新电梯分层权限
    Function UpdateFloorAccession(ByVal En As DBData.GroupEntity) As Integer
    ''' <summary>
    ''' Floor access is written from a GroupEntity but read back per group ID as a raw byte array.
    ''' The per-person floor data near the end of the interface uses the same Byte() form.
    ''' </summary>
    Function GetFloorAccession(ByVal GroupID As Integer) As Byte()
#End Region
#Region "人员表操作"
    Function AddPerson(ByVal En As DBData.PersonEntity) As Integer
    ''' <summary>
    ''' KeepPhoto defaults to True and IsUserIDChanged to False, so a plain UpdatePerson(en) call
    ''' runs with those two values. UpdatePersonUserID and UpdatePersonEmployeeID are separate
    ''' members.
    ''' </summary>
    Overloads Function UpdatePerson(ByVal En As DBData.PersonEntity, Optional ByVal KeepPhoto As Boolean = True, Optional ByVal IsUserIDChanged As Boolean = False) As Integer
    ''' <summary>
    ''' 释放UserID
    ''' </summary>
    ''' <param name="En"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function UpdatePersonUserID(ByVal En As DBData.PersonEntity) As Integer
    Function LoadPerson(Optional ByVal FindStr As String = "") As DataTable
    ''' <summary>
    ''' Paged loader shape, shared by card history, system log, door log and error log. CurrentPage
    ''' and PageSize select the page, FindStr and Note are passed in, and the overall row count
    ''' comes back through the ByRef TotalCount.
    ''' </summary>
    Function LoadPersonPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Note As String) As DataTable
    Function LoadPersonIDAndPhoto(Optional ByVal FindStr As String = "") As DataTable
    ''' <summary>
    ''' Unlike PersonEntity.Photo, which is a Byte array, this returns a System.Drawing.Image keyed
    ''' by EmployeeID.
    ''' </summary>
    Function GetPersonPhotoByEmployeeID(ByVal EmployeeID As String) As System.Drawing.Image
    Function LoadPersonOnWorkAndWithoutPhoto(Optional ByVal FindStr As String = "") As DataTable
    Function LoadPersonUserIDListOfOnWork() As List(Of Long)
    ''' <summary>
    ''' Takes two separate lists, String IDs and Long UserIDs. The signature does not tie them
    ''' together, so callers must keep them consistent.
    ''' </summary>
    Function DeletePerson(ByVal IDList As List(Of String), ByVal UserIDList As List(Of Long)) As Integer
    ''' <summary>
    ''' Works with LoadPersonFromRecycleBin and PickUpPersonFromRecycleBin. Unlike DeletePerson,
    ''' moving a person takes only the String ID list, with no UserIDs.
    ''' </summary>
    Function Person_MoveToRecycleBin(ByVal IDList As List(Of String)) As Integer
    Function LoadPersonFromRecycleBin(ByVal FindStr As String) As DataTable
    Sub PickUpPersonFromRecycleBin(ByVal IDList As List(Of String))
    ''' <summary>
    ''' Overloaded: one form reads the ID from an entity, the other takes the EmployeeID string
    ''' directly.
    ''' </summary>
    Function IsExistPersonEmployeeID(ByVal En As DBData.PersonEntity) As Boolean
    Function IsExistPersonEmployeeID(ByVal EmployeeID As String) As Boolean
    Function IsExistPersonCardNoInUse(ByVal En As DBData.PersonEntity) As Boolean
    Function IsExistPersonUserIDInUse(ByVal En As DBData.PersonEntity) As Boolean
    Function IsExistPersonEmployeeIDOrCardNoInUse(ByVal En As DBData.PersonEntity) As Boolean
    Function IsExistPersonEmployeeIDAndCardNoNotInUse(ByVal En As DBData.PersonEntity) As Boolean
    Function UpdatePersonSetting(ByVal EnList As List(Of DBData.PersonSettingEntity)) As Integer
    Function LoadPersonSetting() As DataTable '加载人员设置
    '导入excel的话，批量存储员工到数据库表格中
    Function SavePerson(ByVal EnList As List(Of IEntity), ByVal PersonGroupID As Integer) As Integer
    ''' <summary>
    ''' 员工的工号修改
    ''' </summary>
    ''' <param name="OldEmployeeID"></param>
    ''' <param name="NewEmployeeID"></param>
    ''' <remarks></remarks>
    Function UpdatePersonEmployeeID(ByVal OldEmployeeID As String, ByVal NewEmployeeID As String) As Integer

    ''' <summary>
    ''' FieldName picks the column at run time. NewValue is passed as a String whatever that
    ''' column's type, and a single value is supplied for the whole EmployeeIDList.
    ''' </summary>
    Function UpdatePersonBatch(ByVal EmployeeIDList As List(Of String), ByVal FieldName As String, ByVal NewValue As String) As Integer
    ''' <summary>
    ''' 获得已经存在的UserID或者给与一个不存在的UserID
    ''' </summary>
    ''' <param name="EmployeeID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetExistedUserIDOrNewOne(ByVal EmployeeID As String) As Long
    ''' <summary>
    ''' 获得已经在职的员工的UserID
    ''' </summary>
    ''' <param name="EmployeeID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetExistedUserIDOnWork(ByVal EmployeeID As String) As Long
    Sub ClearPerson()

    ''' <summary>
    ''' 更新员工的指纹数据
    ''' </summary>
    ''' <param name="En"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function UpdatePersonFingerImage(ByVal En As DBData.PersonEntity) As Integer
    ''' <summary>
    ''' 返回Nothing或者查询到的实体
    ''' </summary>
    ''' <param name="EmployeeID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetPerson_OnePersonEntity(ByVal EmployeeID) As DBData.PersonEntity
    ''' <summary>
    ''' Takes EmployeeID and UserID as separate values rather than an entity, unlike
    ''' IsExistPersonUserIDInUse above.
    ''' </summary>
    Function IsExistPersonUserIDExceptMe(ByVal EmployeeID As String, ByVal UserID As Long) As Boolean

    ''' <summary>
    ''' Receives the whole PersonEntity, whose VeinList may be Nothing, and returns no value, unlike
    ''' UpdatePersonFingerImage, which returns an Integer.
    ''' </summary>
    Sub UpdatePersonVein(ByVal En As DBData.PersonEntity)

    ''' <summary>
    ''' 去硬件管理器中查询UserID的使用的个数，并且将结果返回
    ''' </summary>
    ''' <param name="MaxAmount"></param>
    ''' <returns>=0表示没有条件 >0的时候，才返回结果</returns>
    ''' <remarks></remarks>
    Function [CheckUserIDStatus](MaxAmount As Integer) As Integer
    ''' <summary>
    ''' 返回最小的，没有使用的UserID
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>max=-1，表示已经用完了
    ''' >0，表示以及用了的最大值</remarks>
    Function [LoadUserIDStatusAvailable]() As Long

#End Region


    ''' <summary>
    ''' No update or delete member for card history is declared in this interface.
    ''' </summary>
    Function LoadCardHistory(Optional ByVal FindStr As String = "") As DataTable
    Function LoadCardHistoryPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Note As String) As DataTable
    ''' <summary>
    ''' 增加，不允许修改
    ''' </summary>
    ''' <param name="En"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function AddCardHistory(ByVal En As DBData.CardHistoryEntity) As Integer
    ''' <summary>
    ''' The three loaders' names match the Add, Delete and Modify members of
    ''' iDBStore.AutoRegisterUserAction. That enum's DeleteOnTerminal member has no explicit value,
    ''' so it takes 4, one more than Modify = 3.
    ''' </summary>
    Function LoadAutoRegisterUserAddOrModify() As DataTable
    Function LoadAutoRegisterUserDelete() As DataTable
    Function LoadAutoRegisterUserAll() As DataTable
    ''' <summary>
    ''' Auto-register IDs are Long, whereas the terminal, time set, group and role deletes take
    ''' Integer IDs.
    ''' </summary>
    Function DeleteAutoRegisterUser(ByVal IDList As List(Of Long)) As Integer
    Function UpdateAutoRegisterUserNote(ByVal ID As Long, ByVal Note As String) As Integer
    ''' <summary>
    ''' Applies a Note without any ID, while UpdateAutoRegisterUserNote targets a single ID.
    ''' </summary>
    Function UpdateAutoRegisterUserNoteAll(ByVal Note As String) As Integer
    Function UpdateAutoRegisterUserAddToModify() As Integer

    Function IsExistDepartment(ByVal Department As String) As Boolean
    Function AddDepartment(ByVal Department As String) As Integer
    Function UpdateDepartment(ByVal OldDepartment As String, ByVal NewDepartment As String) As Integer
    ''' <summary>
    ''' This overload maps integer keys to integer values, pairing a department ID with a group ID
    ''' as the parameter name reads. UpdateTitle has the same two forms.
    ''' </summary>
    Function UpdateDepartment(ByVal DepartmentIDGroupID As Dictionary(Of Integer, Integer)) As Integer
    Function DeleteDepartment(ByVal Department As String) As Integer
    Function LoadDepartment(Optional ByVal FindStr As String = "") As DataTable
    Sub ClearDepartment()
    Sub AddPersonGroup(ByVal En As DBData.PersonGroup)
    Sub ModifyPersonGroup(ByVal En As DBData.PersonGroup)
    Sub DeletePersonGroup(ByVal En As DBData.PersonGroup)
    Function LoadPersonGroup(ByVal Findstr As String) As DataTable
    Function LoadPersonGroupTerminalByGroupID(ByVal GroupID As Integer) As DataTable
    ''' <summary>
    ''' IsImport selects the direction for the listed employees in a single call, rather than
    ''' through separate import and export members.
    ''' </summary>
    Sub ImportExportPersonGroupPersons(ByVal En As DBData.PersonGroup, ByVal EmpList As List(Of String), IsImport As Boolean)
    Function GetPersonGroupTerminalListByGroupID(PersonGroupID As Integer) As List(Of Integer)
    Function GetPersonGroupTerminalListByEmployeeID(EmployeeID As String) As List(Of Integer)

    Function IsExistTitle(ByVal Department As String) As Boolean
    ''' <summary>
    ''' GroupID defaults to 0 here, and DeleteTitle passes -1 for TitleID when it is called without
    ''' an argument.
    ''' </summary>
    Function AddTitle(ByVal Title As String, Optional ByVal GroupID As Integer = 0) As Integer
    Function UpdateTitle(ByVal ID As Integer, ByVal Title As String) As Integer
    Function UpdateTitle(ByVal TitleIDGroupID As Dictionary(Of Integer, Integer)) As Integer
    Function DeleteTitle(Optional ByVal TitleID As Integer = -1) As Integer
    Function LoadTitle(Optional ByVal FindStr As String = "") As DataTable
    Sub ClearTitle()
#Region "日志表"
    Function LoadSystemLog(Optional ByVal FindStr As String = "") As DataTable
    Function DeleteSystemLog(ByVal IDList As List(Of Integer)) As Integer

    Function LoadSystemLogPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Note As String) As DataTable

#End Region
#Region "电子地图"
    ''' <summary>
    ''' Add and Update take the map entity together with its point list, while DeleteMap needs only
    ''' the map ID.
    ''' </summary>
    Function AddMap(ByVal En As DBData.MapEntity, ByVal MapPointList As List(Of DBData.MapPointEntity)) As Integer
    Function UpdateMap(ByVal En As DBData.MapEntity, ByVal MapPointList As List(Of DBData.MapPointEntity)) As Integer
    Function DeleteMap(ByVal MapID As Integer) As Integer

    Function LoadMap(Optional ByVal FindStr As String = "") As DataTable
    Function LoadMapPoint(Optional ByVal FindStr As String = "") As DataTable

#End Region
#Region "页面实现，包括页面显示设置和颜色设置"
    ''' <summary>
    ''' 更新实时监控的事件（异常事件）的颜色设置
    ''' </summary>
    ''' <param name="lst">key=id,val=color</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function UpdateRealtimeImageEventColor(ByVal lst As Dictionary(Of Integer, Integer)) As Integer
    ''' <summary>
    ''' 加载实时监控的事件（异常事件）的颜色设置
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function LoadRealtimeImageEventColor() As Dictionary(Of Integer, Integer)

#End Region
#Region "进出记录表"
    ''' <summary>
    ''' All three save calls take a TaldaLia.Service.ExecuteArgz rather than a DBData entity.
    ''' </summary>
    Sub SaveDoorLogRealtimeTransaction(ByVal Ea As TaldaLia.Service.ExecuteArgz)
    Sub SaveDoorLog(ByVal Ea As TaldaLia.Service.ExecuteArgz)
    Sub SaveRealtimeCapturedImageData(ByVal Ea As TaldaLia.Service.ExecuteArgz)

    ''' <summary>
    ''' DisplayImage defaults to False here and in the two first-and-last loaders below.
    ''' </summary>
    Function LoadDoorLog(ByVal FindStr As String, Optional ByVal DisplayImage As Boolean = False) As DataTable
    Function LoadDoorlogPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Note As String) As DataTable

    ''' <summary>
    ''' 每个人的第一次刷卡和最后一次刷卡
    ''' </summary>
    ''' <param name="FindStr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function LoadUser_LogFirstAndLast(ByVal FindStr As String, Optional ByVal DisplayImage As Boolean = False) As DataTable
    ''' <summary>
    ''' 每个设备在每天的第一次刷卡和最后一次刷卡
    ''' </summary>
    ''' <param name="FindStr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function LoadDoor_LogFirstAndLast(ByVal FindStr As String, Optional ByVal DisplayImage As Boolean = False) As DataTable

    '删除所有的日志记录

    '清空日志记录
    Function DeleteAllDoorlog() As Boolean
    ''' <summary>
    ''' 标记为已经交接
    ''' </summary>
    ''' <param name="IDList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function MarkDoorlogAsExported(ByVal IDList As List(Of Long)) As Boolean

#End Region
#Region "角色表格"
    ''' <summary>
    ''' Roles are deleted by an Integer ID list and checked by bare ID. Add and Update take a
    ''' RoleEntity, and Get_RoleEntityByID returns one.
    ''' </summary>
    Function LoadRoles(Optional ByVal FindStr As String = "") As DataTable
    Function LoadRolesAccessionByRoleID(ByVal RoleID As Integer) As DataTable
    Function DeleteRole(ByVal IDList As List(Of Integer)) As Integer
    Function IsExistRoleID(ByVal ID As Integer) As Boolean
    Function AddRole(ByVal En As DBData.RoleEntity) As Integer
    Function UpdateRole(ByVal En As DBData.RoleEntity) As Integer
    Function Get_RoleEntityByID(ByVal RoleID As Integer) As DBData.RoleEntity
#End Region
    ''' <summary>
    ''' The brackets only escape the name as an identifier. The member takes no arguments and
    ''' returns an Integer.
    ''' </summary>
    Function [ini_Dep_Ter_FindStr]() As Integer

    ''====== 操作员管理================================================================
    Function LoadUsers() As DataTable
    ''' <summary>
    ''' Operator accounts are keyed by user name: the existence check, password change, login match
    ''' and lookup all take UserName, and DeleteUser takes a String list.
    ''' </summary>
    Function IsExistUserName(ByVal UserName As String) As Boolean
    Function AddUser(ByVal En As DBData.UserEntity) As Integer
    Function UpdateUser(ByVal En As DBData.UserEntity) As Integer
    Function UpdateUserPasswordByUserName(ByVal UserName As String, ByVal NewPassword As String) As Integer
    Function DeleteUser(ByVal IDList As List(Of String)) As Integer
    '用户登录
    Function IsUserNamePasswordMatch(ByVal UserName As String, ByVal Password As String) As Boolean
    Function LoadUserByUserName(ByVal UserName As String) As DBData.UserEntity

    '弱电属性，将传统的按键另用满足特殊功能，例如远程开门，首末卡，加载、删除测试数据
    Function [GetElevatorStartFloor]() As Integer
    ''' <summary>
    ''' Pairs with GetElevatorStartFloor, and both exchange the start floor as an Integer.
    ''' </summary>
    Function [UpdateElevatorStartFloor](ByVal StartNumber As Integer) As Integer
    '电梯楼层权限开始
    ''' <summary>
    ''' 批量更新人员的可访问楼层数据
    ''' </summary>
    ''' <param name="empidList"></param>
    ''' <param name="FloorData"></param>
    ''' <returns>影响数据库记录条数</returns>
    ''' <remarks></remarks>
    Function [UpdatePersonFloorDataBatch](ByVal empidList As List(Of String), ByVal FloorData As Byte()) As Integer
    ''' <summary>
    ''' Per-person floor data is a raw Byte array read by EmployeeID. The batch update above writes
    ''' one array for every listed employee, and DeletePersonFloorData takes a String list.
    ''' </summary>
    Function [GetPersonFloorData](ByVal EmployeeID As String) As Byte()
    Function [DeletePersonFloorData](ByVal EmpList As List(Of String)) As Integer

    Function LoadFunctionKey(ByVal FindStr As String) As DataTable
    ''' <summary>
    ''' Add and Delete take both the key ID and its name, while IsExistFunctionKeyDefinition checks
    ''' the ID alone.
    ''' </summary>
    Sub AddFunctionKey(ByVal FkeyID As Integer, ByVal Fkey As String)
    Sub DeleteFunctionKey(ByVal FkeyID As Integer, ByVal Fkey As String)
    Function IsExistFunctionKeyDefinition(ByVal FkeyID As Integer) As Boolean

    Function LoadFunctionKeyTrigger(ByVal FindStr As String) As DataTable
    ''' <summary>
    ''' Add and Modify take a FunctionKeyTriggerEntity with its FKeyID, FKeyName and time window.
    ''' Delete takes the ID and name directly, and the existence check takes the ID.
    ''' </summary>
    Sub AddFunctionKeyTrigger(ByVal En As DBData.FunctionKeyTriggerEntity)
    Sub ModifyFunctionKeyTrigger(ByVal En As DBData.FunctionKeyTriggerEntity)
    Sub DeleteFunctionKeyTrigger(ByVal FkeyID As Integer, ByVal Fkey As String)
    Function IsExistFunctionKeyTriggerID(ByVal FkeyID As Integer) As Boolean
    Function LoadErrorlogPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Note As String) As DataTable
    ''' <summary>
    ''' Changes the time of one error log entry, identified by its Long ID.
    ''' </summary>
    Sub ReviseErrorlog(ByVal ID As Long, ByVal NewTime As DateTime)

    Sub DeleteErrorLog(ByVal IDList As List(Of Long))
    ''' <summary>
    ''' Door log IDs are ULong here but Long in MarkDoorlogAsExported, so callers must convert
    ''' between the two list types.
    ''' </summary>
    Sub DeleteDoorLog(ByVal lst As List(Of ULong))
End Interface
