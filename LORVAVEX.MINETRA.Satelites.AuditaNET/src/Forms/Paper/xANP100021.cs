using System.Windows.Forms;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Grid;

namespace AuditaNET.Forms.Paper
{
    /// <summary>
    /// The outcome of the notifications just sent (ErroresgridControl: one row per payment
    /// document with its status, message and what to do).
    /// </summary>
    public partial class xANP100021 : DevExpress.XtraEditors.XtraForm
    {
        public GridControl ErroresgridControl;
        private GridView ErroresgridView;

        public xANP100021()
        {
            ErroresgridControl = new GridControl { Name = "ErroresgridControl", Dock = DockStyle.Fill };
            ErroresgridView = new GridView { Name = "ErroresgridView", GridControl = ErroresgridControl };
            ErroresgridView.OptionsBehavior.Editable = false;
            ErroresgridControl.MainView = ErroresgridView;
            ErroresgridControl.ViewCollection.Add(ErroresgridView);
            Controls.Add(ErroresgridControl);
            Name = "xANP100021";
            Text = "Resultado del envío de notificaciones";
            Size = new System.Drawing.Size(900, 400);
        }
    }
}
