Public Module mdl_Defs

    ''' <summary>
    ''' Bits of Current_Rights: READ (1) and WRITE (2). SQL_* calls take a COL_RIGHTS index as a
    ''' RIGHTS value: READ = 系统记录, WRITE = 用户管理, READ_WRITE = 料号管理, and the two below.
    ''' </summary>
    Public Enum RIGHTS
        READ = 1
        WRITE = 2
        READ_WRITE = 3
        ADMIN_MATERIAL_INOUT_ACCOUNTS = COL_RIGHTS.原料库存管理
        ADMIN_MATERIAL_STORAGE_MANAGE = COL_RIGHTS.仓库管理
    End Enum

    Public Enum ERROR_CODE
        SUCCESS = 0
        NORIGHT
        FAILED
    End Enum

    ''' <summary>Display text, SQL.</summary>
    Public rel_Conditions(,) As String = {
        {"并且", "AND"},
        {"或者", "OR"}
    }

    ''' <summary>
    ''' Display text; SQL before the value, with its opening quote and the % of a LIKE; SQL after
    ''' the value; "True" where it is a LIKE.
    ''' </summary>
    Public rel_Operator(,) As String = {
        {"等于", "= '", "'", "False"},
        {"不等于", "<> '", "'", "False"},
        {"大于", "> '", "'", "False"},
        {"小于", "< '", "'", "False"},
        {"包含", "LIKE '%", "%'", "True"},
        {"开头是", "LIKE '", "%'", "True"},
        {"结尾是", "LIKE '%", "'", "True"}
    }

End Module
