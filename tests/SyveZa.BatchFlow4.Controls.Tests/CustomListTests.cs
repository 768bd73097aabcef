using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Reflection;
using System.Threading;
using Syveza;
using Syveza.BFOnline.Library.DTO.CustomList;
using SyveZa.BatchFlow4.Controls.CustomList;
using Xunit;

namespace SyveZa.BatchFlow4.Controls.Tests
{
    public class CustomListTests
    {
        readonly ctrlCustomList _list = new ctrlCustomList();

        public CustomListTests()
        {
            Thread.CurrentThread.CurrentCulture = new CultureInfo("da-DK");
            Set("_session", SharedSession.Session);
        }

        object Get(string field) => typeof(ctrlCustomList).GetField(field, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(_list);
        void Set(string field, object value) => typeof(ctrlCustomList).GetField(field, BindingFlags.NonPublic | BindingFlags.Instance).SetValue(_list, value);
        object Call(string method, params object[] args) => typeof(ctrlCustomList).GetMethod(method, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(_list, args);

        [Fact]
        public void TypedNumbersAreCalculatedRoundedAndCheckedForTheirType()
        {
            var args = new object[] { "10/3", "", 0m };
            Assert.True((bool)Call("Validation_Decimal", args));
            Assert.Equal(3.33m, args[2]);
            args = new object[] { "2*(1,5+0,25)", "N1", 0m };
            Assert.True((bool)Call("Validation_Decimal", args));
            Assert.Equal(3.5m, args[2]);
            Assert.False((bool)Call("Validation_Decimal", "tolv", "", 0m));
            Assert.False((bool)Call("Validation_Integer", "7/2", 0));
            args = new object[] { "3000000000*2", 0L };
            Assert.True((bool)Call("Validation_Long", args));
            Assert.Equal(6000000000L, args[1]);
        }

        [Fact]
        public void MandatoryColumnMustHoldAValue()
        {
            Set("_columnList", new List<Column> { new Column { ColumnName = "Konto", Mandatory = true }, new Column { ColumnName = "Tekst" } });
            Assert.Equal("CustomList_Column_Validation_Mandatory_Error", Call("validateField", "konto", "", typeof(string)));
            Assert.Equal("CustomList_Column_Validation_Mandatory_Error", Call("validateField", "konto", null, typeof(string)));
            Assert.Equal("", Call("validateField", "konto", "1000", typeof(string)));
            Assert.Equal("", Call("validateField", "tekst", "", typeof(string)));
        }

        [Fact]
        public void LinesAreSummedAgainstTheInvoiceAmount()
        {
            var lines = new DataTable();
            lines.Columns.Add("amount", typeof(decimal));
            lines.Rows.Add(600m);
            lines.Rows.Add(150.5m);
            lines.Rows.Add(DBNull.Value);
            ((DevExpress.XtraGrid.GridControl)Get("gridControl1")).DataSource = lines;
            _list.Amount = 1000m;

            Assert.Equal(750.5, (double)Call("getListSum_noThread"));
            Assert.Equal(249.5m, (decimal)Call("getRestAmount"));

            var fired = new List<ItemAccountingStatus>();
            Invoices.onAccountingChangedEventHandler handler = (ItemAccountingStatus status, Guid item) => fired.Add(status);
            SharedSession.Session.Invoices.onAccountingChanged += handler;
            try
            {
                Call("updateStatusLight", 1000m, 750.5m);
                Call("updateStatusLight", 1000m, 1000m);
                Call("updateStatusLight", 1000m, 1200m);
            }
            finally
            {
                SharedSession.Session.Invoices.onAccountingChanged -= handler;
            }
            Assert.Equal("TooMuch Equals TooLittle", string.Join(" ", fired));
        }
    }
}
