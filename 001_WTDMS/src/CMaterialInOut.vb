''' <summary>Columns of 原料库存表, the ledger of goods in and out.</summary>
Public Enum COLS_IO
    序号 = 0
    料号
    仓库
    物料数量
    出入库动作
End Enum

''' <summary>The value stored in 出入库动作.</summary>
Public Enum OUT_IN_TYPE
    [IN] = 0
    OUT = 1
End Enum

Public Class CMaterialInOut
    Public Const cst_TABLE_NAME As String = "原料库存表"
    Public Shared ReadOnly m_COLS_NAME() As String = {"序号", "料号", "仓库", "物料数量", "出入库动作"}
End Class

''' <summary>The warehouses in 仓库表; column 1 is the name.</summary>
Public Class CStore
    Public Function QueryAll(ByRef r_Table As DataTable) As ERROR_CODE
        Return CPartNumber.Outcome(RIGHTS.ADMIN_MATERIAL_STORAGE_MANAGE, RIGHTS.READ, SQL_Query(RIGHTS.ADMIN_MATERIAL_STORAGE_MANAGE, "SELECT * FROM `仓库表`", r_Table))
    End Function
End Class
