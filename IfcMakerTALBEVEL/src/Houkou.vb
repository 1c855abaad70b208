''' <summary>
''' Members take values 0, 1, 2 in order. Reordering them changes those values.
''' </summary>
Public Enum Houkou
    xy_z    ''x-y 面を反転してz移動
    xz_y    ''x-z 面を反転してy移動
    yz_x    ''y-z 面を反転してx平行移動
    yx_z
    zx_y
    zy_x
End Enum
