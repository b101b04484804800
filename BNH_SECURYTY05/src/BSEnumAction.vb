Option Strict Off
Option Explicit On
''' <summary>
''' Rights (actions) checked by BSNguoiDung.CheckRight on the tree catalogues: C1 is the group
''' level, C2 the item level. The numbers are the IDs of BS_DMUC_Quyen.
''' </summary>
Public Enum BSEnumAction
    admin_C1_edit = 201
    admin_C1_delete = 202
    admin_C2_new = 203
    admin_C2_edit = 204
End Enum

''' <summary>
''' Rights checked by BSNguoiDung.CheckRight before business operations (IDs of BS_DMUC_Quyen).
''' </summary>
Public Enum BusinessValidate
    ConCarPickup_Add = 211
End Enum
