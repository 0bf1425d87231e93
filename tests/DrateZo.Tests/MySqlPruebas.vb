Imports MySql.Data.MySqlClient

''' <summary>The MySql screen's jobs: the shop's MySQL server (MariaDB, stubs/MySql/schema.sql) and the local tables.</summary>
<Collection("Programa")>
Public Class MySqlPruebas

    ''' <summary>Runs SQL on the MySQL database as the program connects to it; rows as "a|b;c|d".</summary>
    Private Shared Function EnMySql(sql As String) As String
        ' Opens a connection of its own with the program's Conexion.ConexionCadena; the adapter
        ' fills the table with every row the SQL returns.
        Using cn As New MySqlConnection(Conexion.ConexionCadena)
            Dim t As New DataTable
            Using a As New MySqlDataAdapter(sql, cn)
                a.Fill(t)
            End Using
            Return String.Join(";", t.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)))
        End Using
    End Function

    Private Shared Function Pantalla() As MySql
        Return Programa.Abrir(Of MySql)(Programa.Entrar(), Function(m) m.MySqlMenuItem)
    End Function

    Private Shared Function Filas(sql As String) As String
        ' The same row format, for the local SQLite database through Programa.Consulta.
        Return String.Join(";", Programa.Consulta(sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)))
    End Function

    <Fact>
    Sub SubeActProductosAProductosMulti()
        Programa.NuevaBase()
        ' Empties the server table so the comparison sees only what this upload sends.
        EnMySql("delete from productosmulti")
        Programa.Consulta("insert into ActProductos values ('A1','111','Crema',150.5,120,'Prov'), ('A2','222','Gel',80,70,'Otro')")
        Dim f = Pantalla()
        Programa.Ui(Sub() f.Button1.PerformClick())
        ' Button1 copies each ActProductos row unchanged; 150.5 reads back as 150,5 in the es-ES
        ' culture.
        Assert.Equal("A1|111|Crema|150,5|120|Prov;A2|222|Gel|80|70|Otro", EnMySql("select * from productosmulti order by codigo"))
    End Sub

    <Fact>
    Sub TraeProductosYVaciaLaTabla()
        Programa.NuevaBase()
        ' P1 exists on both sides and P2 only on the server.
        EnMySql("delete from productos; insert into productos values ('P1','111','Crema nueva','150,5','200'), ('P2','222','Gel','80','100')")
        Programa.Consulta("insert into Productos values ('P1','000','Crema',100,90,0,0,4,'NO','Prov')")
        Dim f = Pantalla()
        Programa.Ui(Sub() f.Button3.PerformClick())
        Assert.Contains("Se actualizó correctamente", Programa.Vistos())
        ' P1 takes the server's barcode, description and prices but keeps its stock 4 and NO; P2
        ' is added with stock 0 and SI. PrecioSkinHouse is three quarters of the professional
        ' price in both: 200 gives 150, and 100 gives 75.
        Assert.Equal("P1|111|Crema nueva|150,5|200|150|4|NO;P2|222|Gel|80|100|75|0|SI",
                     Filas("select IdProducto, CodigoBarras, Descripcion, PrecioPublico, PrecioProfesional, PrecioSkinHouse, CantStock, ControlaStock from Productos order by IdProducto"))
        Programa.Ui(Sub() f.Button4.PerformClick())
        ' Button4 leaves the server table empty.
        Assert.Equal("0", EnMySql("select count(*) from productos"))
    End Sub

    <Fact>
    Sub PasaLosPreciosDeZActProductos()
        Programa.NuevaBase()
        ' A1 matches an ActProductos row, and X9 matches none.
        Programa.Consulta("insert into ActProductos values ('A1','111','Crema',150,120,'Prov'); insert into ZActProductos values ('A1',99.9), ('X9',5)")
        Dim f = Pantalla()
        Programa.Ui(Sub() f.Button5.PerformClick())
        Assert.Equal("99,9", Programa.Valor("select PrecioPublico from ActProductos"))
        ' The matched A1 row leaves ZActProductos once its price is copied; the unmatched X9
        ' stays.
        Assert.Equal("X9", Filas("select Codigo from ZActProductos"))
    End Sub

    <Fact>
    Sub ZstockDaStockPrecioCeroYBorraLosNoVendidos()
        Programa.NuevaBase()
        ' P3 is the only product with a sale; Zstock names P1 and X9, which is no product.
        Programa.Consulta("insert into Productos (IdProducto, PrecioPublico, CantStock) values ('P1',100,4), ('P2',50,1), ('P3',60,1);
            insert into Ventas (IdVenta, Fecha, IdProducto, Cantidad) values (1,'2026-03-01','P3',1); insert into Zstock values ('P1',7), ('X9',1)")
        Dim f = Pantalla()
        Programa.Ui(Sub() f.Button6.PerformClick())
        ' Button6 sets P1's stock to its Zstock 7 and changes no price; X9 changes nothing.
        Assert.Equal("P1|100|7;P2|50|1;P3|60|1", Filas("select IdProducto, PrecioPublico, CantStock from Productos order by IdProducto"))
        Programa.Consulta("insert into Zstock values ('P2',0)")
        Programa.Ui(Sub() f.Button8.PerformClick())
        ' Button8 zeroes the price of P2, listed with 0, while P1, listed with 7, keeps 100.
        Assert.Equal("P1|100;P2|0;P3|60", Filas("select IdProducto, PrecioPublico from Productos order by IdProducto"))
        Programa.Consulta("insert into Zstock values ('P2',0), ('P3',0)")
        Programa.Ui(Sub() f.Button9.PerformClick())
        ' Button9 deletes P2, listed with 0 and never sold, and keeps P3, which has a sale.
        Assert.Equal("P1;P3", Filas("select IdProducto from Productos order by IdProducto"))
        ' What stays in Zstock: P3, which was not deleted, and X9, which matches no product.
        Assert.Equal("P3;X9", Filas("select Codigo from Zstock order by Codigo"))
        ' Vistos was not called between the three clicks, so their messages arrive together.
        Assert.Equal("Se actualizó correctamente | Se actualizó correctamente | Se actualizó correctamente", Programa.Vistos())
    End Sub

    <Fact>
    Sub LlevaLasVentasFiscalesACompAfip()
        Programa.NuevaBase()
        Programa.Consulta("insert into PagoVentas (IdVenta, Fecha, TotalFinal, TipoFact, NumeroFact) values (1,'2026-03-01',121,'Fiscal','45'), (2,'2026-03-01',50,'Manual','9')")
        Dim f = Pantalla()
        Programa.Ui(Sub() f.Button7.PerformClick())
        ' Only the Fiscal sale is copied: its 121 splits into 100 net and 21 VAT (100 × 1.21 =
        ' 121), NumeroFact 45 becomes NumeroComp, and the date reads back in the dd/MM/yyyy
        ' pattern.
        Assert.Equal("1|01/03/2026 0:00:00|083|100|21|121|1|45|096|1",
                     Filas("select IdVenta, Fecha, TipoComp, Neto, Iva, Total, PuntoVta, NumeroComp, TipoDoc, NumDoc from CompAfip"))
    End Sub

    <Fact>
    Sub CambiaElCodigoDelProducto()
        Programa.NuevaBase()
        Programa.Consulta("insert into Productos (IdProducto) values ('LIMP-0022B'); insert into Ventas (IdVenta, IdProducto) values (1,'LIMP-0022B');
            insert into VentasEliminadas (IdVenta, IdProducto) values (2,'LIMP-0022B'); insert into VentasPend values ('LIMP-0022B')")
        Dim f = Pantalla()
        Programa.Ui(Sub() f.Button11.PerformClick())
        ' Button11 renames LIMP-0022B to LIMP-0027 in all four tables, one row each.
        Assert.Equal("LIMP-0027;LIMP-0027;LIMP-0027;LIMP-0027",
                     Filas("select IdProducto from Productos union all select IdProducto from Ventas union all select IdProducto from VentasEliminadas union all select IdProducto from VentasPend"))
    End Sub
End Class
