/*
 * Keeps the Plantilla ticks of the follow-up grid consistent across all rows of one payment
 * document. Each handler takes the DoctodePago39 of the focused row and walks every data row of
 * the view, changing only rows of that document. On rows whose StatusP is V or R, applying the
 * clicked template clears the other five, so the rows of a document carry the same single
 * template. Rows with any other status lose all six ticks. The Plantilla2, Plantilla3 and
 * Plantilla6 handlers also test each row's Vencimiento against the template's range and ask before
 * ticking out of range; Plantilla4 and Plantilla5 have no range test.
 */
using System;
using System.Windows.Forms;

namespace AuditaNET.Forms.Paper
{
    partial class xANP100017
    {
        /// <summary>
        /// Plantilla 2 fits a Vencimiento of exactly 6 days. The sender is the grid's in-place
        /// check editor, so f.Checked is the new state of the box just clicked. val is the payment
        /// document of the focused row, the one being edited.
        /// </summary>
        private void Plantilla2repositoryItemCheckEdit_CheckedChanged(object sender, EventArgs e)
        {
            DevExpress.XtraEditors.CheckEdit f = sender as DevExpress.XtraEditors.CheckEdit;
            DevExpress.XtraGrid.Views.Grid.GridView gv = this.ReporteComparativogridView;
            DevExpress.XtraGrid.Columns.GridColumn IDDocumento = gv.Columns["DoctodePago39"];
            DevExpress.XtraGrid.Columns.GridColumn PlantillaS = gv.Columns["Plantilla2"];
            int fHandle = gv.FocusedRowHandle;
            string val = gv.GetRowCellValue(fHandle, IDDocumento).ToString();
            bool IsChecked = f.Checked;
            int maximoVencimiento = 0;
            // msjResult and ya_se_avisó make the out-of-range question appear at most once per
            // click. The first out-of-range row asks, and its answer is reused for every later
            // out-of-range row of the same document.
            DialogResult msjResult = DialogResult.None; bool ya_se_avisó = false; 
            // Handles 0 to DataRowCount-1 are the data rows of the grouped view, so group rows are
            // not visited; IsDataRow is a further guard.
            for (int rowIndex = 0; rowIndex < gv.DataRowCount; rowIndex++)
            {
                int currentRowHandle = rowIndex;

                if (gv.IsDataRow(currentRowHandle))
                {
                    // Rows of other payment documents are left as they are, whatever their
                    // templates.
                    if (gv.GetRowCellValue(currentRowHandle, "DoctodePago39").ToString() == val)
                    {
                        // Only valid (V) or rejected (R) rows can take a template; any other
                        // StatusP goes to the branch that clears every template.
                        if (gv.GetRowCellValue(currentRowHandle, "StatusP").ToString() == "V" || gv.GetRowCellValue(currentRowHandle, "StatusP").ToString() == "R")
                        {
                            // The cell is unboxed as int, which depends on xANP100017_Load having
                            // given the Vencimiento column the int type. The value is the current
                            // row's own days due.
                            maximoVencimiento = (int)gv.GetRowCellValue(currentRowHandle, "Vencimiento");
                            // In range (Vencimiento 6), the row takes the tick or untick as
                            // clicked, and the other five templates are cleared.
                            if (maximoVencimiento == 6)
                            {
                                gv.SetRowCellValue(currentRowHandle, PlantillaS, IsChecked);
                                gv.SetRowCellValue(currentRowHandle, "Plantilla1", false);
                                gv.SetRowCellValue(currentRowHandle, "Plantilla3", false);
                                gv.SetRowCellValue(currentRowHandle, "Plantilla4", false);
                                gv.SetRowCellValue(currentRowHandle, "Plantilla5", false);
                                gv.SetRowCellValue(currentRowHandle, "Plantilla6", false);

                            }
                            else
                            {
                                // Out of range, only ticking needs a question. Unticking goes
                                // straight to clearing this template and the others.
                                if (IsChecked)
                                {
                                    if (!ya_se_avisó)
                                    {
                                        // For example, take a document with rows due in 6, 8 and 9
                                        // days and tick Plantilla 2. The first row is ticked and
                                        // the second row asks. A Yes ticks the second and third
                                        // rows with no second question; a No leaves both unticked.
                                        msjResult = MessageBox.Show("Los rangos de la plantilla seleccionada no coinciden," + Environment.NewLine +
                                        "la Fecha Vencimiento debe ser = 6 dias,Desea Usarlo?", "Error de seleccion", MessageBoxButtons.YesNo);
                                    }
                                    if (msjResult == DialogResult.Yes)
                                    {
                                        // Yes applies the template despite the range and clears
                                        // the other five, just as in range.
                                        gv.SetRowCellValue(currentRowHandle, PlantillaS, IsChecked);
                                        gv.SetRowCellValue(currentRowHandle, "Plantilla1", false);
                                        gv.SetRowCellValue(currentRowHandle, "Plantilla3", false);
                                        gv.SetRowCellValue(currentRowHandle, "Plantilla4", false);
                                        gv.SetRowCellValue(currentRowHandle, "Plantilla5", false);
                                        gv.SetRowCellValue(currentRowHandle, "Plantilla6", false);
                                        ya_se_avisó = true;
                                    }
                                    else
                                    {
                                        // No unticks Plantilla2 on this row but leaves any other
                                        // ticked template as it was.
                                        gv.SetRowCellValue(currentRowHandle, PlantillaS, false);
                                        ya_se_avisó = true;
                                    }
                                }
                                else
                                {
                                    // Unticking out of range behaves as in range: this template is
                                    // set to false and the other five are cleared too.
                                    gv.SetRowCellValue(currentRowHandle, PlantillaS, IsChecked);
                                    gv.SetRowCellValue(currentRowHandle, "Plantilla1", false);
                                    gv.SetRowCellValue(currentRowHandle, "Plantilla3", false);
                                    gv.SetRowCellValue(currentRowHandle, "Plantilla4", false);
                                    gv.SetRowCellValue(currentRowHandle, "Plantilla5", false);
                                    gv.SetRowCellValue(currentRowHandle, "Plantilla6", false);
                                }
                            }
                        }
                        else
                        {
                            // A row with another StatusP can hold no template, so all six are
                            // cleared, including Plantilla2. A tick on such a row never stays.
                            gv.SetRowCellValue(currentRowHandle, "Plantilla1", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla2", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla3", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla4", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla5", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla6", false);
                        }
                    }
                }
            }

        }

        /// <summary>
        /// Same flow as the Plantilla 2 handler, with the range 7 to 9 days. Vencimiento 7, 8 and 9
        /// are accepted directly; 6 or 10 ask before ticking.
        /// </summary>
        private void Plantilla3repositoryItemCheckEdit_CheckedChanged(object sender, EventArgs e)
        {
            DevExpress.XtraEditors.CheckEdit f = sender as DevExpress.XtraEditors.CheckEdit;
            DevExpress.XtraGrid.Views.Grid.GridView gv = this.ReporteComparativogridView;
            DevExpress.XtraGrid.Columns.GridColumn IDDocumento = gv.Columns["DoctodePago39"];
            DevExpress.XtraGrid.Columns.GridColumn PlantillaS = gv.Columns["Plantilla3"];
            int fHandle = gv.FocusedRowHandle;
            string val = gv.GetRowCellValue(fHandle, IDDocumento).ToString();
            bool IsChecked = f.Checked;
            int maximoVencimiento = 0; string mensaje = string.Empty;
            DialogResult msjResult = DialogResult.None; bool ya_se_avisó = false;
            for (int rowIndex = 0; rowIndex < gv.DataRowCount; rowIndex++)
            {
                int currentRowHandle = rowIndex;

                if (gv.IsDataRow(currentRowHandle))
                {
                    if (gv.GetRowCellValue(currentRowHandle, "DoctodePago39").ToString() == val)
                    {
                        if (gv.GetRowCellValue(currentRowHandle, "StatusP").ToString() == "V" || gv.GetRowCellValue(currentRowHandle, "StatusP").ToString() == "R")
                        {
                            maximoVencimiento = (int)gv.GetRowCellValue(currentRowHandle, "Vencimiento");
                            // The lower bound is inclusive and the upper one exclusive.
                            // Vencimiento 10 is out of range here and falls in Plantilla 6's range
                            // instead.
                            if (maximoVencimiento >= 7 && maximoVencimiento < 10)
                            {
                                gv.SetRowCellValue(currentRowHandle, PlantillaS, IsChecked);
                                gv.SetRowCellValue(currentRowHandle, "Plantilla1", false);
                                gv.SetRowCellValue(currentRowHandle, "Plantilla2", false);
                                gv.SetRowCellValue(currentRowHandle, "Plantilla4", false);
                                gv.SetRowCellValue(currentRowHandle, "Plantilla5", false);
                                gv.SetRowCellValue(currentRowHandle, "Plantilla6", false);
                            }
                            else
                            {
                                if (IsChecked)
                                {
                                    if (!ya_se_avisó)
                                    {
                                        // The question is asked once per click; its answer then
                                        // applies to every later out-of-range row of the same
                                        // document.
                                        msjResult = MessageBox.Show("Los rangos de la plantilla seleccionada no coinciden," + Environment.NewLine +
                                        "la Fecha Vencimiento debe ser >= 7 y < 10 dias,Desea Usarlo?", "Error de seleccion", MessageBoxButtons.YesNo);
                                    }
                                    if (msjResult == DialogResult.Yes)
                                    {
                                        gv.SetRowCellValue(currentRowHandle, PlantillaS, IsChecked);
                                        gv.SetRowCellValue(currentRowHandle, "Plantilla1", false);
                                        gv.SetRowCellValue(currentRowHandle, "Plantilla2", false);
                                        gv.SetRowCellValue(currentRowHandle, "Plantilla4", false);
                                        gv.SetRowCellValue(currentRowHandle, "Plantilla5", false);
                                        gv.SetRowCellValue(currentRowHandle, "Plantilla6", false);
                                        ya_se_avisó = true;
                                    }
                                    else
                                    {
                                        // A No unticks only Plantilla3 on this row; other ticks
                                        // stay as they were.
                                        gv.SetRowCellValue(currentRowHandle, PlantillaS, false);
                                        ya_se_avisó = true;
                                    }
                                }
                                else
                                {
                                    gv.SetRowCellValue(currentRowHandle, PlantillaS, IsChecked);
                                    gv.SetRowCellValue(currentRowHandle, "Plantilla1", false);
                                    gv.SetRowCellValue(currentRowHandle, "Plantilla2", false);
                                    gv.SetRowCellValue(currentRowHandle, "Plantilla4", false);
                                    gv.SetRowCellValue(currentRowHandle, "Plantilla5", false);
                                    gv.SetRowCellValue(currentRowHandle, "Plantilla6", false);
                                }
                            }
                        }
                        else
                        {
                            // Rows that are neither V nor R lose every template, this one
                            // included.
                            gv.SetRowCellValue(currentRowHandle, "Plantilla3", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla1", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla2", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla4", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla5", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla6", false);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Plantilla 4 has no days-due range. On V or R rows of the focused document it takes the
        /// click whatever the Vencimiento, clears the other five and never asks.
        /// </summary>
        private void Plantilla4repositoryItemCheckEdit_CheckedChanged(object sender, EventArgs e)
        {
            DevExpress.XtraEditors.CheckEdit f = sender as DevExpress.XtraEditors.CheckEdit;
            DevExpress.XtraGrid.Views.Grid.GridView gv = this.ReporteComparativogridView;
            DevExpress.XtraGrid.Columns.GridColumn IDDocumento = gv.Columns["DoctodePago39"];
            DevExpress.XtraGrid.Columns.GridColumn PlantillaS = gv.Columns["Plantilla4"];
            int fHandle = gv.FocusedRowHandle;
            string val = gv.GetRowCellValue(fHandle, IDDocumento).ToString();
            bool IsChecked = f.Checked;
            for (int rowIndex = 0; rowIndex < gv.DataRowCount; rowIndex++)
            {
                int currentRowHandle = rowIndex;

                if (gv.IsDataRow(currentRowHandle))
                {
                    if (gv.GetRowCellValue(currentRowHandle, "DoctodePago39").ToString() == val)
                    {
                        if (gv.GetRowCellValue(currentRowHandle, "StatusP").ToString() == "V" || gv.GetRowCellValue(currentRowHandle, "StatusP").ToString() == "R")
                        {
                            // This line holds two calls: the first sets the clicked template, the
                            // second clears Plantilla1.
                            gv.SetRowCellValue(currentRowHandle, PlantillaS, IsChecked); gv.SetRowCellValue(currentRowHandle, "Plantilla1", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla2", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla3", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla5", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla6", false);
                        }
                        else
                        {
                            // Rows that are neither V nor R lose every template, including
                            // Plantilla4.
                            gv.SetRowCellValue(currentRowHandle, "Plantilla4", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla1", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla2", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla3", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla5", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla6", false);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Plantilla 5 works like Plantilla 4: no range test and no question, the click applied to
        /// every V or R row of the focused document.
        /// </summary>
        private void Plantilla5repositoryItemCheckEdit_CheckedChanged(object sender, EventArgs e)
        {
            DevExpress.XtraEditors.CheckEdit f = sender as DevExpress.XtraEditors.CheckEdit;
            DevExpress.XtraGrid.Views.Grid.GridView gv = this.ReporteComparativogridView;
            DevExpress.XtraGrid.Columns.GridColumn IDDocumento = gv.Columns["DoctodePago39"];
            DevExpress.XtraGrid.Columns.GridColumn PlantillaS = gv.Columns["Plantilla5"];
            int fHandle = gv.FocusedRowHandle;
            string val = gv.GetRowCellValue(fHandle, IDDocumento).ToString();
            bool IsChecked = f.Checked;
            for (int rowIndex = 0; rowIndex < gv.DataRowCount; rowIndex++)
            {
                int currentRowHandle = rowIndex;

                if (gv.IsDataRow(currentRowHandle))
                {
                    if (gv.GetRowCellValue(currentRowHandle, "DoctodePago39").ToString() == val)
                    {
                        if (gv.GetRowCellValue(currentRowHandle, "StatusP").ToString() == "V" || gv.GetRowCellValue(currentRowHandle, "StatusP").ToString() == "R")
                        {
                            // Sets the clicked state, then clears Plantilla1 and, on the following
                            // lines, the other templates except Plantilla5.
                            gv.SetRowCellValue(currentRowHandle, PlantillaS, IsChecked); gv.SetRowCellValue(currentRowHandle, "Plantilla1", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla2", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla3", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla4", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla6", false);

                        }
                        else
                        {
                            // Rows that are neither V nor R lose every template, including
                            // Plantilla5.
                            gv.SetRowCellValue(currentRowHandle, "Plantilla5", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla1", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla2", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla3", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla4", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla6", false);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same flow as the Plantilla 2 handler, with the range 10 days and over and no upper
        /// bound. Vencimiento 10 or 25 is accepted directly; 9 asks before ticking.
        /// </summary>
        private void Plantilla6repositoryItemCheckEdit_CheckedChanged(object sender, EventArgs e)
        {
            DevExpress.XtraEditors.CheckEdit f = sender as DevExpress.XtraEditors.CheckEdit;
            DevExpress.XtraGrid.Views.Grid.GridView gv = this.ReporteComparativogridView;
            DevExpress.XtraGrid.Columns.GridColumn IDDocumento = gv.Columns["DoctodePago39"];
            DevExpress.XtraGrid.Columns.GridColumn PlantillaS = gv.Columns["Plantilla6"];
            int fHandle = gv.FocusedRowHandle;
            string val = gv.GetRowCellValue(fHandle, IDDocumento).ToString();
            bool IsChecked = f.Checked;
            int maximoVencimiento = 0;
            DialogResult msjResult = DialogResult.None; bool ya_se_avisó = false;
            for (int rowIndex = 0; rowIndex < gv.DataRowCount; rowIndex++)
            {
                int currentRowHandle = rowIndex;

                if (gv.IsDataRow(currentRowHandle))
                {
                    if (gv.GetRowCellValue(currentRowHandle, "DoctodePago39").ToString() == val)
                    {
                        if (gv.GetRowCellValue(currentRowHandle, "StatusP").ToString() == "V" || gv.GetRowCellValue(currentRowHandle, "StatusP").ToString() == "R")
                        {
                            maximoVencimiento = (int)gv.GetRowCellValue(currentRowHandle, "Vencimiento");
                            // Rows due in fewer than 10 days are out of range and take the
                            // question path when ticking.
                            if (maximoVencimiento >= 10)
                            {
                                gv.SetRowCellValue(currentRowHandle, PlantillaS, IsChecked);
                                gv.SetRowCellValue(currentRowHandle, "Plantilla1", false);
                                gv.SetRowCellValue(currentRowHandle, "Plantilla2", false);
                                gv.SetRowCellValue(currentRowHandle, "Plantilla3", false);
                                gv.SetRowCellValue(currentRowHandle, "Plantilla4", false);
                                gv.SetRowCellValue(currentRowHandle, "Plantilla5", false);
                            }
                            else
                            {
                                if (IsChecked)
                                {
                                    if (!ya_se_avisó)
                                    {
                                        msjResult = MessageBox.Show("Los rangos de la plantilla seleccionada no coinciden," + Environment.NewLine +
                                        "la Fecha Vencimiento debe ser >= 10 dias,Desea Usarlo?", "Error de seleccion", MessageBoxButtons.YesNo);
                                    }
                                    // Yes applies Plantilla6 to this and every later out-of-range
                                    // row of the document and clears their other templates.
                                    if (msjResult == DialogResult.Yes)
                                    {
                                        gv.SetRowCellValue(currentRowHandle, PlantillaS, IsChecked);
                                        gv.SetRowCellValue(currentRowHandle, "Plantilla1", false);
                                        gv.SetRowCellValue(currentRowHandle, "Plantilla2", false);
                                        gv.SetRowCellValue(currentRowHandle, "Plantilla3", false);
                                        gv.SetRowCellValue(currentRowHandle, "Plantilla4", false);
                                        gv.SetRowCellValue(currentRowHandle, "Plantilla5", false);
                                        ya_se_avisó = true;
                                    }
                                    else
                                    {
                                        // A No unticks only Plantilla6 on this row; other ticks
                                        // stay as they were.
                                        gv.SetRowCellValue(currentRowHandle, PlantillaS, false);
                                        ya_se_avisó = true;
                                    }
                                }
                                else
                                {
                                    // Unticking out of range clears Plantilla6 and the other five,
                                    // as in range.
                                    gv.SetRowCellValue(currentRowHandle, PlantillaS, IsChecked);
                                    gv.SetRowCellValue(currentRowHandle, "Plantilla1", false);
                                    gv.SetRowCellValue(currentRowHandle, "Plantilla2", false);
                                    gv.SetRowCellValue(currentRowHandle, "Plantilla3", false);
                                    gv.SetRowCellValue(currentRowHandle, "Plantilla4", false);
                                    gv.SetRowCellValue(currentRowHandle, "Plantilla5", false);
                                }
                            }
                        }
                        else
                        {
                            // Rows that are neither V nor R lose every template, this one
                            // included, so a tick on them never stays.
                            gv.SetRowCellValue(currentRowHandle, "Plantilla6", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla1", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla2", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla3", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla4", false);
                            gv.SetRowCellValue(currentRowHandle, "Plantilla5", false);
                        }
                    }
                }
            }
        }
    }
    
}
