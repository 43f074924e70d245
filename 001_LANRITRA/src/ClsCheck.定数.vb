Partial Public Class ClsCheck

    'CHERRW の列（0:年度 1:都道府県番号 2:保険者番号 3:ﾊﾟﾀｰﾝ番号(帳票番号) 4:様式名）
    Public Enum dc
        年度 = 0
        都道府県番号 = 1
        保険者番号 = 2
        ﾊﾟﾀｰﾝ番号 = 3
        様式名 = 4
    End Enum

    'CHERRW(3) の帳票種別コード（他のチェックと同じ番号：19 様式2-4附表(その1) 20 同続き 21 同(その2) 22 同(その2)続き）
    Public Enum idCHKKBN
        基024F1続 = 20
        基024F2 = 21
    End Enum

End Class
