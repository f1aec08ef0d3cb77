''' <summary>
''' Enums for 护壁方式, where 套管 = 3 leaves value 2 unassigned, and for 测量类型, valued 0 to 3.
''' </summary>
Public Enum 护壁方式
    清水
    植物胶
    套管 = 3
End Enum

Public Enum 测量类型
    平面
    断面
    高程
    放样
End Enum
