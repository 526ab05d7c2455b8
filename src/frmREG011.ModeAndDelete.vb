' Declares the screen's processing modes and deletes one estimate's breakdown data. P_fncDelete
' removes the rows matching both estimate numbers from BDT012, BDT013 and BDT014. It then removes
' the BDT011 row for the first number, but only once no BDT012 row still uses that number. That
' last statement depends on the earlier BDT012 delete having run, and any database error is
' rethrown to the caller unchanged.
Partial Public Class frmREG011
    Inherits frmBase

#Region "変数宣言"

#End Region

#Region "定数宣言"

    ''' <summary>
    ''' Stored as Byte values. The numbering skips 3, so a value of 3 matches no member.
    ''' </summary>
    Friend Enum MODE As Byte
        INSERT = 1
        EST_REF = 2
        KIND_INS = 4
        VERSION_UP = 5
        UPDATE = 6
        DELETE = 7
        REFERENCE = 8
    End Enum

#End Region

#Region "ユーザー定義関数"
    ''' ******************************************************************************
    ''' <summary>
    ''' 処理名　： 削除処理
    ''' </summary>
    ''' <returns>
    ''' 成功時　：True, 失敗時　：False
    ''' </returns>
    ''' <remarks>
    ''' <para>管理者　： </para>
    ''' <para>作成日　： 2013/03/14</para>
    ''' <para>変更日　：</para>
    ''' <para>更新内容：</para>
    ''' </remarks>
    ''' *****************************************************************************
    Private Function P_fncDelete() As Boolean

        Dim objStb As System.Text.StringBuilder

        Try
            ' The result only becomes True after all four statements finish. A failing statement
            ' throws instead of returning False, so the statements after it never run.
            P_fncDelete = False

            '==============================================================
            ' 見積内訳書1のみ削除
            '==============================================================
            objStb = New System.Text.StringBuilder

            ' 見積内訳書1
            objStb.Append(" DELETE FROM BDT012 ")
            ' Both numbers are required, so only the breakdown rows for this one EST_NO2 under
            ' EST_NO1 are removed. Other EST_NO2 values under the same EST_NO1 stay in place.
            objStb.Append(" WHERE  EST_NO1 = ").Append(iedEstNo1.ToSql)
            objStb.Append(" AND    EST_NO2 = ").Append(iedEstNo2.ToSql)
            G_objDbClient.ExecuteNonQuery(objStb.ToString)

            ' 見積内訳書2
            objStb = New System.Text.StringBuilder
            objStb.Append(" DELETE FROM BDT013 ")
            objStb.Append(" WHERE  EST_NO1 = ").Append(iedEstNo1.ToSql)
            objStb.Append(" AND    EST_NO2 = ").Append(iedEstNo2.ToSql)
            G_objDbClient.ExecuteNonQuery(objStb.ToString)

            ' 見積内訳書3
            objStb = New System.Text.StringBuilder
            objStb.Append(" DELETE FROM BDT014 ")
            objStb.Append(" WHERE  EST_NO1 = ").Append(iedEstNo1.ToSql)
            objStb.Append(" AND    EST_NO2 = ").Append(iedEstNo2.ToSql)
            G_objDbClient.ExecuteNonQuery(objStb.ToString)

            '==============================================================
            ' 見積内訳書1に存在しない見積書No1を削除
            '==============================================================
            objStb = New System.Text.StringBuilder
            ' This must follow the BDT012 delete. Suppose EST_NO1 has breakdowns under EST_NO2
            ' values 1 and 2, and 1 is deleted. The rows for 2 still exist, so the BDT011 row is
            ' kept; it is removed only when the last EST_NO2 goes.
            objStb.Append(" DELETE FROM BDT011 ")
            objStb.Append(" WHERE  NOT EXISTS ")
            objStb.Append("           (SELECT EST_NO1 ")
            objStb.Append("            FROM   BDT012 ")
            objStb.Append("            WHERE  BDT012.EST_NO1 = BDT011.EST_NO1) ")
            objStb.Append(" AND    EST_NO1 = ").Append(iedEstNo1.ToSql)
            G_objDbClient.ExecuteNonQuery(objStb.ToString)

            P_fncDelete = True

        Catch ex As Exception
            ' A plain Throw rethrows with the original stack trace, leaving error display to the
            ' caller.
            Throw
        End Try

    End Function

#End Region

End Class
