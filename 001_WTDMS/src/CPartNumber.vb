''' <summary>The parts in 料号表, under the right of 料号管理.</summary>
Public Class CPartNumber

    ''' <summary>Column names by index: 6 is the picture and 7 the supplier.</summary>
    Public Shared ReadOnly m_COLS_NAME() As String = {"序号", "料号PN", "物料名称", "规格描述", "单位", "单重", "图片", "供应商ID"}
    Public Const cst_TABLE_NAME As String = "料号表"
    ''' <summary>
    ''' The COL_RIGHTS index of 料号管理, cast so that SQL_* calls and Outcome can take it as the right
    ''' to look up in Current_Rights.
    ''' </summary>
    Private Const cst_RIGHT As RIGHTS = CType(COL_RIGHTS.料号管理, RIGHTS)

    ''' <summary>NORIGHT where the user lacks the needed right, else the call's outcome.</summary>
    Friend Shared Function Outcome(RightID As RIGHTS, Need As RIGHTS, bSuccess As Boolean) As ERROR_CODE
        ' The bit test runs after the call's result is known, and NORIGHT takes precedence over
        ' both other results. For example, with Current_Rights(料号管理) = 1 (READ only) and Need =
        ' WRITE (2), 1 And 2 = 0 gives NORIGHT even when bSuccess is True.
        If (Current_Rights(RightID) And Need) = 0 Then Return ERROR_CODE.NORIGHT
        Return If(bSuccess, ERROR_CODE.SUCCESS, ERROR_CODE.FAILED)
    End Function

    Private Function ReadRow(strSelect As String, PartNumber As String, ByRef values() As Object) As ERROR_CODE
        ' Binds PartNumber to @pn. Through SQL_DataReader, values gets the first row's fields, or
        ' Nothing when no row matches.
        Return Outcome(cst_RIGHT, RIGHTS.READ, SQL_DataReader(cst_RIGHT, strSelect, values, {"@pn"}, {PartNumber}))
    End Function

    Public Function CheckPartNumber(PartNumber As String, ByRef bExist As Boolean) As ERROR_CODE
        Dim values() As Object = Nothing
        ' COUNT(*) always yields exactly one row, so values(0) can be read without a Nothing check
        ' once the read succeeds.
        Dim err As ERROR_CODE = ReadRow("SELECT COUNT(*) FROM `料号表` WHERE `料号PN` = @pn", PartNumber, values)
        ' MySQL returns COUNT as a 64-bit integer, hence CLng. bExist stays as the caller passed
        ' it whenever err is not SUCCESS.
        If err = ERROR_CODE.SUCCESS Then bExist = CLng(values(0)) > 0
        Return err
    End Function

    Public Function AddItem(PartNumber As String, Name As String, Desc As String, Unit As String, Weight As Double, SupplierID As String) As ERROR_CODE
        ' A Nothing picture reaches WriteItem and is stored as NULL.
        Return AddItem(PartNumber, Name, Desc, Unit, Weight, Nothing, SupplierID)
    End Function

    Public Function AddItem(PartNumber As String, Name As String, Desc As String, Unit As String, Weight As Double, Picture() As Byte, SupplierID As String) As ERROR_CODE
        Return WriteItem("INSERT INTO `料号表` (`料号PN`, `物料名称`, `规格描述`, `单位`, `单重`, `图片`, `供应商ID`) VALUES (@pn, @name, @desc, @unit, @weight, @pic, @supplier)",
                         PartNumber, Name, Desc, Unit, Weight, Picture, SupplierID)
    End Function

    ''' <summary>Picture Nothing keeps the stored picture.</summary>
    Public Function UpdateItem(PartNumber As String, Name As String, Desc As String, Unit As String, Weight As Double, Picture() As Byte, SupplierID As String) As ERROR_CODE
        ' @pic is NULL when Picture is Nothing (see WriteItem), so IFNULL falls back to the
        ' column's own value.
        Return WriteItem("UPDATE `料号表` SET `物料名称` = @name, `规格描述` = @desc, `单位` = @unit, `单重` = @weight, `图片` = IFNULL(@pic, `图片`), `供应商ID` = @supplier WHERE `料号PN` = @pn",
                         PartNumber, Name, Desc, Unit, Weight, Picture, SupplierID)
    End Function

    Private Function WriteItem(strExe As String, PartNumber As String, Name As String, Desc As String, Unit As String, Weight As Double, Picture() As Byte, SupplierID As String) As ERROR_CODE
        Dim names() As String = {"@pn", "@name", "@desc", "@unit", "@weight", "@pic", "@supplier"}
        ' Names and values pair up by position. A Nothing array is swapped for DBNull.Value so
        ' that the parameter is sent as SQL NULL.
        Dim values() As Object = {PartNumber, Name, Desc, Unit, Weight, If(Picture, CObj(DBNull.Value)), SupplierID}
        Return Outcome(cst_RIGHT, RIGHTS.WRITE, SQL_ExeCommandWithParamters(cst_RIGHT, strExe, names, values))
    End Function

    ''' <summary>A part that is not there gives FAILED. Picture is Nothing where none is stored.</summary>
    Public Function QueryItem(PartNumber As String, ByRef Name As String, ByRef Desc As String, ByRef Unit As String, ByRef Weight As Double, ByRef Picture() As Byte, ByRef SupplierID As String) As ERROR_CODE
        Dim values() As Object = Nothing
        Dim err As ERROR_CODE = ReadRow("SELECT `物料名称`, `规格描述`, `单位`, `单重`, `图片`, `供应商ID` FROM `料号表` WHERE `料号PN` = @pn", PartNumber, values)
        If err <> ERROR_CODE.SUCCESS Then Return err
        ' Nothing here means the read worked but no part has this 料号PN.
        If values Is Nothing Then Return ERROR_CODE.FAILED
        Name = values(0)
        Desc = values(1)
        Unit = values(2)
        Weight = values(3)
        ' A NULL picture column comes back as DBNull, which is turned into Nothing for the caller.
        Picture = If(IsDBNull(values(4)), Nothing, values(4))
        SupplierID = values(5)
        Return ERROR_CODE.SUCCESS
    End Function

    Public Function QueryItemIndex(PartNumber As String, ByRef Index As Integer) As ERROR_CODE
        Dim values() As Object = Nothing
        Dim err As ERROR_CODE = ReadRow("SELECT `序号` FROM `料号表` WHERE `料号PN` = @pn", PartNumber, values)
        If err <> ERROR_CODE.SUCCESS Then Return err
        If values Is Nothing Then Return ERROR_CODE.FAILED
        Index = values(0)
        Return ERROR_CODE.SUCCESS
    End Function

    ''' <summary>The number of parts and their smallest and largest 序号 (0 for an empty table).</summary>
    Public Function QueryInformation(ByRef Count As Integer, ByRef MinIndex As Integer, ByRef MaxIndex As Integer) As ERROR_CODE
        Dim values() As Object = Nothing
        ' Aggregates always return one row, so values is never Nothing on success. IFNULL turns
        ' the NULL MIN/MAX of an empty table into 0. The "" passed as the part number is bound to
        ' @pn, which this query does not use.
        Dim err As ERROR_CODE = ReadRow("SELECT COUNT(*), IFNULL(MIN(`序号`), 0), IFNULL(MAX(`序号`), 0) FROM `料号表`", "", values)
        If err <> ERROR_CODE.SUCCESS Then Return err
        Count = values(0)
        MinIndex = values(1)
        MaxIndex = values(2)
        Return ERROR_CODE.SUCCESS
    End Function

    ''' <summary>
    ''' The INSERT of one part as text, for the caller to join into one transaction, so the
    ''' values are escaped here.
    ''' </summary>
    Public Function GetAddItemCmd(PartNumber As String, Name As String, Desc As String, Unit As String, Weight As Double, SupplierID As String) As String
        ' Each text is escaped with MySqlHelper.EscapeString and wrapped in single quotes, because
        ' this text is never sent with parameters.
        Dim texts = From s In {PartNumber, Name, Desc, Unit} Select "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(s) & "'"
        ' Weight uses the invariant culture so the decimal point is always ".": 2.5 becomes "2.5"
        ' even under a culture that writes "2,5". No picture column is written.
        Return "INSERT INTO `料号表` (`料号PN`, `物料名称`, `规格描述`, `单位`, `单重`, `供应商ID`) VALUES (" &
               String.Join(", ", texts) & ", " & Weight.ToString(Globalization.CultureInfo.InvariantCulture) & ", '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(SupplierID) & "')"
    End Function

End Class

''' <summary>The suppliers in 供应商信息表, under the right of 供应商管理.</summary>
Public Class CSupplier

    ''' <summary>
    ''' The COL_RIGHTS index of 供应商管理, used both for the call and for the rights check.
    ''' </summary>
    Private Const cst_RIGHT As RIGHTS = CType(COL_RIGHTS.供应商管理, RIGHTS)

    Public Function CheckSupplierID(SupplierID As String, ByRef bExist As Boolean) As ERROR_CODE
        Dim values() As Object = Nothing
        ' Reads the count directly, without ReadRow, and then applies the same right check through
        ' CPartNumber.Outcome.
        Dim bSuccess As Boolean = SQL_DataReader(cst_RIGHT, "SELECT COUNT(*) FROM `供应商信息表` WHERE `供应商ID` = @id", values, {"@id"}, {SupplierID})
        ' Same as CheckPartNumber: the COUNT comes back as a 64-bit integer, and bExist is set
        ' only on success.
        If bSuccess Then bExist = CLng(values(0)) > 0
        Return CPartNumber.Outcome(cst_RIGHT, RIGHTS.READ, bSuccess)
    End Function

    ''' <summary>Columns: ID, name.</summary>
    Public Function QueryAll_IDAndName(ByRef r_Table As DataTable) As ERROR_CODE
        Return CPartNumber.Outcome(cst_RIGHT, RIGHTS.READ, SQL_Query(cst_RIGHT, "SELECT `供应商ID`, `供应商名称` FROM `供应商信息表`", r_Table))
    End Function

End Class
