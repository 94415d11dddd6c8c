/*
 * Lets the user flag payment-document rows in a grouped comparison grid for notification and for a
 * template choice, then builds and sends one supplier email per payment document and logs the
 * outcome of each. The ribbon handlers write the Notificar and Plantilla1–6 cells on every data
 * row that shares a DoctodePago39 with a checked row. EnvioNotificaciones calls
 * CargarTablaProveedores, which walks the grid's group rows, picks a template through
 * SelecciondePlantilla, builds an HTML table with CreacionPlantillaProveedores and adds one row
 * per payment document to the shared DataTable dt. EnvioNotificaciones then sends each dt row over
 * SMTP, records results through InsertarCorreosErroresyExistosos into dt_Errores, and shows them
 * in xANP100021. CrearTablaTempProveedores must have built dt's columns before
 * CargarTablaProveedores runs, because rows are filled by column position.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.XtraBars;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks;
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks;
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.Paper;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Paper;
using LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects;
using LORVAVEX.MINETRA.Satelites.AuditaNET.Core.EntityObjects.Paper;
using LORVAVEX.MINETRA.Satelites.AuditaNET.Core.BusinessLayer.Paper;
using LORVAVEX.MINETRA.Satelites.AuditaNET.Core;
using LORVAVEX.MINETRA.Satelites.AuditaNET.Core.BusinessLayer;
using LORVAVEX.MINETRA.WinForms;
using LORVAVEX.MINETRA.WinForms.Common;
using LORVAVEX.MINETRA.Satelites.AuditaNET.Core.EntityObjects.Electronic;
using DevExpress.XtraBars.Docking2010.Customization;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using System.Net.Mail;
using System.Text;
using System.Collections;
using LORVAVEX.EVRERA.BusinessLayer;
using DevExpress.Internal;
using DevExpress.XtraEditors;
using DevExpress.XtraSplashScreen;
using System.Data;
using DevExpress.XtraEditors.Controls;
using System.Linq;

namespace AuditaNET.Forms.Paper
{
	 public partial class xANP100017 : eBookGeneralRibbonForm
	{
		#region Acciones en RibbonControl
		/// <summary>
		/// Marks for notification every grid row whose payment document matches a checked row and
		/// whose StatusP is "V" or "R". Rows with any other status are left as they are. The check
		/// marks are cleared afterwards, so the next ribbon action starts from an empty selection.
		/// </summary>
		private void MarcarbarButtonItem_ItemClick_1(object sender, ItemClickEventArgs e)
		{
			// Commits any value still open in a cell editor, so the reads below see what the user
			// last typed.
			ReporteComparativogridView.PostEditor();
			GridColumn TempColumn = ReporteComparativogridView.Columns["DoctodePago39"];
			GridColumn TempColumnNotificar = ReporteComparativogridView.Columns["Notificar"];
			Int32 TempRowHandle = ReporteComparativogridView.FocusedRowHandle;

			string Documentopago = string.Empty;
			String TempCellText = string.Empty;
			Boolean TempNotificar = true;
			if (TempGridCheckMarkSelection != null && TempGridCheckMarkSelection.SelectedCount > 0)
			{
				for (int i = 0; i < TempGridCheckMarkSelection.SelectedCount; i++)
				{
					// The selected row is cast to DataRowView, so the grid must be bound to a
					// DataTable or DataView.
					Documentopago = ((DataRowView)TempGridCheckMarkSelection.GetSelectedRow(i)).Row["DoctodePago39"].ToString();

					// Handles 0 to DataRowCount-1 are data-row handles, so every data row is
					// scanned once for each checked row, even when several checks share a
					// document.
					for (int HandleCounter = 0; HandleCounter < this.ReporteComparativogridView.DataRowCount; HandleCounter++)
					{
						if (ReporteComparativogridView.IsDataRow(HandleCounter))
						{
							if (ReporteComparativogridView.GetRowCellValue(HandleCounter, "DoctodePago39").ToString() == Documentopago)
							{
								// Both this branch and the "R" branch below set the same value:
								// true.
								if (ReporteComparativogridView.GetRowCellValue(HandleCounter, "StatusP").ToString() == "V")
								{
									ReporteComparativogridView.SetRowCellValue(HandleCounter, TempColumnNotificar, TempNotificar);
								}
								if (ReporteComparativogridView.GetRowCellValue(HandleCounter, "StatusP").ToString() == "R")
								{
									ReporteComparativogridView.SetRowCellValue(HandleCounter, TempColumnNotificar, TempNotificar);
								}
							}

						}
					}

				}
				TempGridCheckMarkSelection.ClearSelection();
			}
			else
			{
				// Reached when the check-mark selection is null or empty; no cell is changed.
				MessageBox.Show("No se ha seleccionado ningun complemento", "Marcar", MessageBoxButtons.OK);
			}

		}

		/// <summary>
		/// Sets template 6 as the only template on the V/R rows that share a payment document with
		/// a checked row. A row whose Vencimiento is under 10 needs confirmation. The question is
		/// asked once per click, and that answer is reused for every later short row. Rows with
		/// another status get all six template flags cleared. Unlike Marcar, the check marks are
		/// kept.
		/// </summary>
		private void Plantilla06barButtonItem_ItemClick_1(object sender, ItemClickEventArgs e)
		{
			GridColumn TempColumn = ReporteComparativogridView.Columns["DoctodePago39"];
			GridColumn TempPlantilla = ReporteComparativogridView.Columns["Plantilla6"];
			Int32 TempRowHandle = ReporteComparativogridView.FocusedRowHandle;

			string Documentopago = string.Empty;
			Boolean PlantillaBool = true;
			Int32 añoVencimiento = 0;
			DialogResult Respuesta = DialogResult.None;
			Boolean AvisarFechaVencimientoFin = false;

			if (TempGridCheckMarkSelection != null && TempGridCheckMarkSelection.SelectedCount > 0)
			{
				for (int i = 0; i < TempGridCheckMarkSelection.SelectedCount; i++)
				{
					Documentopago = ((DataRowView)TempGridCheckMarkSelection.GetSelectedRow(i)).Row["DoctodePago39"].ToString();

					for (int HandleCounter = 0; HandleCounter < this.ReporteComparativogridView.DataRowCount; HandleCounter++)
					{
						int RowHandle = HandleCounter;

						if (ReporteComparativogridView.IsDataRow(RowHandle))
						{

							if (ReporteComparativogridView.GetRowCellValue(RowHandle, "DoctodePago39").ToString() == Documentopago)
							{

								if (ReporteComparativogridView.GetRowCellValue(RowHandle, "StatusP").ToString() == "V" || ReporteComparativogridView.GetRowCellValue(RowHandle, "StatusP").ToString() == "R")
								{
									// Unboxing with (int) requires the cell to hold an Int32; any
									// other boxed type throws InvalidCastException.
									añoVencimiento = (int)ReporteComparativogridView.GetRowCellValue(RowHandle, "Vencimiento");

									// Rows with 10 or more days take template 6 without a prompt.
									// For example, Vencimiento 12 sets Plantilla6 true and clears
									// Plantilla1–5.
									if (añoVencimiento >= 10)
									{
										ReporteComparativogridView.SetRowCellValue(RowHandle, TempPlantilla, PlantillaBool);
										ReporteComparativogridView.SetRowCellValue(RowHandle, "Plantilla1", false);
										ReporteComparativogridView.SetRowCellValue(RowHandle, "Plantilla2", false);
										ReporteComparativogridView.SetRowCellValue(RowHandle, "Plantilla3", false);
										ReporteComparativogridView.SetRowCellValue(RowHandle, "Plantilla4", false);
										ReporteComparativogridView.SetRowCellValue(RowHandle, "Plantilla5", false);
									}
									else
									{
										if (PlantillaBool)
										{
											// Respuesta and the flag outlive the row loop. With
											// Vencimiento 7 and the answer No, Plantilla6 is
											// cleared on that row, and a later row with 5 also
											// takes No without a new prompt.
											if (AvisarFechaVencimientoFin == false)
												Respuesta = MessageBox.Show("Los rangos de la plantilla seleccionada no coinciden," + System.Environment.NewLine + "la Fecha Vencimiento debe ser >= 10 dias,Desea Usarlo?", "Error de seleccion", MessageBoxButtons.YesNo);

											// On Yes template 6 becomes exclusive. On No only
											// Plantilla6 is cleared, and the other template flags
											// keep their values.
											if (Respuesta == DialogResult.Yes)
											{
												ReporteComparativogridView.SetRowCellValue(RowHandle, TempPlantilla, PlantillaBool);
												ReporteComparativogridView.SetRowCellValue(RowHandle, "Plantilla1", false);
												ReporteComparativogridView.SetRowCellValue(RowHandle, "Plantilla2", false);
												ReporteComparativogridView.SetRowCellValue(RowHandle, "Plantilla3", false);
												ReporteComparativogridView.SetRowCellValue(RowHandle, "Plantilla4", false);
												ReporteComparativogridView.SetRowCellValue(RowHandle, "Plantilla5", false);
												AvisarFechaVencimientoFin = true;
											}
											else
											{
												ReporteComparativogridView.SetRowCellValue(RowHandle, TempPlantilla, false);
												AvisarFechaVencimientoFin = true;
											}
										}
										else
										{
											ReporteComparativogridView.SetRowCellValue(RowHandle, TempPlantilla, PlantillaBool);
											ReporteComparativogridView.SetRowCellValue(RowHandle, "Plantilla1", false);
											ReporteComparativogridView.SetRowCellValue(RowHandle, "Plantilla2", false);
											ReporteComparativogridView.SetRowCellValue(RowHandle, "Plantilla3", false);
											ReporteComparativogridView.SetRowCellValue(RowHandle, "Plantilla4", false);
											ReporteComparativogridView.SetRowCellValue(RowHandle, "Plantilla5", false);
										}
									}
								}
								else
								{
									// A matching row that is neither "V" nor "R" gets no template
									// at all.
									ReporteComparativogridView.SetRowCellValue(RowHandle, "Plantilla6", false);
									ReporteComparativogridView.SetRowCellValue(RowHandle, "Plantilla1", false);
									ReporteComparativogridView.SetRowCellValue(RowHandle, "Plantilla2", false);
									ReporteComparativogridView.SetRowCellValue(RowHandle, "Plantilla3", false);
									ReporteComparativogridView.SetRowCellValue(RowHandle, "Plantilla4", false);
									ReporteComparativogridView.SetRowCellValue(RowHandle, "Plantilla5", false);
								}
							}


						}
					}

				}

			}
			else
			{
				MessageBox.Show("No se ha seleccionado ningun complemento", "Plantilla 06", MessageBoxButtons.OK);
			}

		}

		#endregion

		#region Envio de Notificaciones para Docto de Pago39

		/// <summary>
		/// Sends one email per payment document collected by CargarTablaProveedores. The address
		/// rules depend on whether the supplier has an email and on the template level. Each
		/// outcome is logged through InsertarCorreosErroresyExistosos (true sent, false not sent,
		/// null partly sent). A successful send also inserts an Outbox record and calls
		/// ActualizarEnvio. The collected results are shown in a modal dialog at the end.
		/// </summary>
		public void EnvioNotificaciones()
		{
			try
			{
				//Declarar Variables-------------
				string HTML = string.Empty;
				// Set while handling a row and consumed and reset further down in the same row's
				// branch, so it does not carry over to the next row.
				bool ErrorNivel2 = false;

				//Obtenemos los documentos de Pago39----
				ReporteComparativogridView.PostEditor();

				// An empty grid returns quietly, before any wait form or message is shown.
				if (ReporteComparativogridView.RowCount == 0)
				{
					return;
				}

				//Declaración de las Clases---
				CLS_OutBoxPaper_Info brrOutBoxPaper_Info = new CLS_OutBoxPaper_Info();
				CLS_OutBoxPaper_BAL gcbOutboxPaper_BAL = new CLS_OutBoxPaper_BAL();

				CLS_ClientConfiguration CfgObj = new CLS_ClientConfiguration();
				// The SMTP configuration is read once and used for every message in the loop.
				CLS_EstuderConfigurationInfo cfg = CfgObj.GetConfig();

				CLS_EmailTemplate EmailController = new CLS_EmailTemplate();
				CLS_EmailTemplateInfo EmailTemplateTest = new CLS_EmailTemplateInfo();



				// The wait form is shown only if it is not already open; DoEvents lets it paint
				// before the long loop starts.
				if (splashScreenManager1.IsSplashFormVisible == false)
				{

					this.Cursor = Cursors.WaitCursor;

					splashScreenManager1.ShowWaitForm();

					//Mensaje Inicial----------
					splashScreenManager1.SetWaitFormCaption("Por favor espere...");
					splashScreenManager1.SetWaitFormDescription("Procesando mensajes a Enviar...");

					Application.DoEvents();

				}

				// Fills dt with one row per payment document that has notified rows.
				CargarTablaProveedores(ReporteComparativogridView);

				// Nothing qualified, so the wait form is closed before the message box, which
				// would otherwise sit behind it.
				if (dt.Rows.Count <= 0)
				{
					if (splashScreenManager1.IsSplashFormVisible == true)
					{
						splashScreenManager1.CloseWaitForm();
						this.Cursor = Cursors.Default;
					}

					MessageBox.Show("No hay Registros Seleccionados para Envio", "Envio", MessageBoxButtons.OK);
					return;
				}

				//Mapeamos los datos para enviar correo-
				foreach (DataRow dr in dt.Rows)
				{
					// The template is looked up by the name stored in the row, for example
					// "Plantilla 3".
					EmailTemplateTest = EmailController.GetEmailTemplate(dr["Plantilla"].ToString());

					HTML = EmailTemplateTest.Body;

					//Obtenemos la tabla de cada documento de Pago39-----
					List<string> To = new System.Collections.Generic.List<string>();
					List<string> CC = new System.Collections.Generic.List<string>();

					String Otro = string.Empty;
					String Moneda = dr["MonedaSAP"].ToString();

					// "Correo" holds the level contact list built by ListaCorresosCC, not the
					// supplier's own address. That address is in the "CorreoProveedor" column.
					To.Add(dr["Correo"].ToString());

					//Dependiendo del templete lo reemplazamos----

					if (dr["Tipo"].ToString() == "P")
					{


						// Rows built by CargarTablaProveedores carry Tipo "P", so their template
						// body gets its placeholders filled. Any other Tipo sends the stored body
						// as it is.
						double MP = System.Convert.ToDouble(dr["MontoPagoFactura"]);

						Otro = Functions.NumeroALetra(MP);

						// The amount in words is built for pesos. For any currency other than
						// "MXN", "PESOS" becomes "DOLARES" and "M.N." is removed.
						Otro = (Moneda == "MXN") ? Otro : Otro.Replace("PESOS", "DOLARES").Replace("M.N.", "");



						// String.Replace swaps every occurrence of each placeholder; a placeholder
						// missing from the template leaves the body unchanged.
						HTML = HTML.Replace("@tabla", dr["Body"].ToString());
						HTML = HTML.Replace("@monto", dr["MontoPagoFactura"].ToString());
						HTML = HTML.Replace("@FechaPago", dr["FechaPago"].ToString());
						HTML = HTML.Replace("@letra", Otro);
						HTML = HTML.Replace("@Errores", dr["Errores"].ToString());

						EmailTemplateTest.Body = HTML;
					}
					else
					{
						EmailTemplateTest.Body = dr["Body"].ToString();
					}


					CLS_EstuderConfigurationInfo cfg1 = cfg;
					// This local is the level contact list taken from To[0], which differs from
					// the row's CorreoProveedor column. The branches below test both.
					String CorreoProveedor = To[0];




					splashScreenManager1.SetWaitFormDescription("Enviando Docto de Pago39 " + dr["DoctodePago39"].ToString());

					// No supplier email with template 1 or 2 means there is no recipient at all,
					// so the row is only logged as not sent and no message goes out.
					if (dr["CorreoProveedor"].ToString() == "" && (dr["Plantilla"].ToString() == "Plantilla 1" || dr["Plantilla"].ToString() == "Plantilla 2"))
					{

						InsertarCorreosErroresyExistosos(false, dr["DoctodePago39"].ToString(), dr["RFC"].ToString(), dr["Proveedor"].ToString(),
							dr["Nivel"].ToString(), "El Proveedor no posee Email.", "Capturar Correo del Proveedor", "NA", "Correo no Enviado");


					}
					else if (dr["CorreoProveedor"].ToString() == "" && CorreoProveedor == "")
					{

						// Supplier email and level list both empty: logged as not sent, and
						// nothing is sent.
						InsertarCorreosErroresyExistosos(false, dr["DoctodePago39"].ToString(), dr["RFC"].ToString(), dr["Proveedor"].ToString(),
							dr["Nivel"].ToString(), "El Proveedor, Compradores y Genente de Compras no posee Email.", "Capturar los correo correspondientes", "NA", "Correo no Enviado");

					}
					else
					{

						// Template 3–5 without a supplier email: the mail goes only to the level-1
						// list (else branch below), and a partial entry is logged now.
						if (dr["CorreoProveedor"].ToString() == "" && (dr["Plantilla"].ToString() == "Plantilla 3" || dr["Plantilla"].ToString() == "Plantilla 4" || dr["Plantilla"].ToString() == "Plantilla 5"))
						{

							InsertarCorreosErroresyExistosos(null, dr["DoctodePago39"].ToString(), dr["RFC"].ToString(), dr["Proveedor"].ToString(),
								dr["Nivel"].ToString(), "El Proveedor no posee Email, correo enviado solo al correo nivel 1.", "Capturar Correo del Proveedor", CorreoProveedor, "Correo no enviado a todas las direcciones");
							ErrorNivel2 = true;
						}

						// Template 6 works the same way with the level-2 list.
						if (dr["CorreoProveedor"].ToString() == "" && dr["Plantilla"].ToString() == "Plantilla 6")
						{
							InsertarCorreosErroresyExistosos(null, dr["DoctodePago39"].ToString(), dr["RFC"].ToString(), dr["Proveedor"].ToString(),
					dr["Nivel"].ToString(), "El Proveedor no posee Email, correo enviado solo al correo nivel 1 y nivel 2.", "Capturar Correo del Proveedor", CorreoProveedor, "Correo no enviado a todas las direcciones");
							ErrorNivel2 = true;
						}



						// The supplier has an email but the level list is empty, so the level
						// address is replaced by the supplier's and the mail is sent to that
						// address alone.
						if (dr["CorreoProveedor"].ToString() != "" && CorreoProveedor == "")
						{
							To.RemoveAt(0);

							To.Add(dr["CorreoProveedor"].ToString());

							// SmtpLogin is passed both as the login and as the sender address.
							LORVAVEX.EVRERA.BusinessLayer.CLS_Email.SendEmailMessage(cfg1.SmtpServer, cfg1.SmtpPort, cfg1.SmtpLogin, cfg1.SmtpPass, cfg1.SmtpLogin,
								EmailTemplateTest.Subject, To, EmailTemplateTest.Subject, EmailTemplateTest.Body, false, true, null, cfg.SmtpSSL);


							InsertarCorreosErroresyExistosos(true, dr["DoctodePago39"].ToString(), dr["RFC"].ToString(), dr["Proveedor"].ToString(),
						dr["Nivel"].ToString(), "", "", dr["CorreoProveedor"].ToString(), "Correo Enviado");

							// The document is marked as sent only after the send call returns; an
							// exception from the send skips this and the Outbox insert.
							ActualizarEnvio(dr["DoctodePago39"].ToString());

							//Guardamos los datos al Outbox---------

																	brrOutBoxPaper_Info.Remitente =  cfg1.SmtpLogin.ToString();
																	brrOutBoxPaper_Info.Destinatario = To[0].ToString();
																	brrOutBoxPaper_Info.DestinatarioCC = string.Empty;
																	brrOutBoxPaper_Info.Asunto = EmailTemplateTest.Subject;
																	brrOutBoxPaper_Info.ContenidoMensaje = EmailTemplateTest.Body;
																	brrOutBoxPaper_Info.FechaEnvio = DateTime.Now;
																	brrOutBoxPaper_Info.EstatusEnvio = true;
																	brrOutBoxPaper_Info.RFCProveedorPaper = dr["RFC"].ToString();
																	brrOutBoxPaper_Info.ProveedorPaper = dr["Proveedor"].ToString();
																	brrOutBoxPaper_Info.DoctoPago39 = dr["DoctodePago39"].ToString();

																	gcbOutboxPaper_BAL.Insert(brrOutBoxPaper_Info);

						}
						else
						{
							//Dividimos los correos-----

							string[] delimitador = new string[] { ";" };

							string CorreoEnvio = string.Empty;

							// The level list is split on ";". Its last piece becomes the To
							// address and the earlier pieces become CC. For example, "a@x;b@x;c@x"
							// gives To c@x, CC a@x and b@x, and CorreoEnvio "a@x;b@x;". A trailing
							// ";" makes the last piece an empty string, which then becomes the To
							// address. In this branch the supplier column is not added to To or
							// CC.
							string[] ListaCorreosElectronicos = CorreoProveedor.Split(delimitador, StringSplitOptions.None);

							// The original To entry is the whole unsplit list, so it is removed
							// before the last piece is added.
							To.RemoveAt(0);

							To.Add(ListaCorreosElectronicos[ListaCorreosElectronicos.Length - 1]);

							for (int i = 0; i < ListaCorreosElectronicos.Length - 1; i++)
							{
								CC.Add(ListaCorreosElectronicos[i]);

								CorreoEnvio += ListaCorreosElectronicos[i].ToString() + ";";
							}

							LORVAVEX.EVRERA.BusinessLayer.CLS_Email.SendEmailMessage(cfg1.SmtpServer, cfg1.SmtpPort, cfg1.SmtpLogin, cfg1.SmtpPass, cfg1.SmtpLogin,
									EmailTemplateTest.Subject, To, EmailTemplateTest.Subject, EmailTemplateTest.Body, false, true, null, cfg.SmtpSSL, CC);

							//Guardamos los datos al Outbox---------

							brrOutBoxPaper_Info.Remitente = cfg1.SmtpLogin.ToString();
							brrOutBoxPaper_Info.Destinatario = To[0].ToString();
							brrOutBoxPaper_Info.DestinatarioCC = CorreoEnvio;
							brrOutBoxPaper_Info.Asunto = EmailTemplateTest.Subject;
							brrOutBoxPaper_Info.ContenidoMensaje = EmailTemplateTest.Body;
							brrOutBoxPaper_Info.FechaEnvio = DateTime.Now;
							brrOutBoxPaper_Info.EstatusEnvio = true;
							brrOutBoxPaper_Info.RFCProveedorPaper = dr["RFC"].ToString();
							brrOutBoxPaper_Info.ProveedorPaper = dr["Proveedor"].ToString();
							brrOutBoxPaper_Info.DoctoPago39 = dr["DoctodePago39"].ToString();

							gcbOutboxPaper_BAL.Insert(brrOutBoxPaper_Info);

							ActualizarEnvio(dr["DoctodePago39"].ToString());

                            // A partial-send flag from this row produces a second partial log
                            // entry with the template's message. Otherwise the row is logged as
                            // sent to the level list.
                            if (ErrorNivel2 == true)
                            {
                                string MensajeNivel = "";
                                string Mensajeaccion = "";

								if (dr["Plantilla"].ToString() == "Plantilla 3" || dr["Plantilla"].ToString() == "Plantilla 4" || dr["Plantilla"].ToString() == "Plantilla 5")
								{
									MensajeNivel = "El Proveedor no posee Email, correo enviado solo al correo nivel 1.";
									Mensajeaccion = "Capturar Correo del Proveedor";
								}
								
								if (dr["Plantilla"].ToString() == "Plantilla 6")
								{
									MensajeNivel = "El Proveedor no posee Email, correo enviado solo al correo nivel 1 y nivel 2.";
									Mensajeaccion = "Capturar Correo del Proveedor";
								}

								InsertarCorreosErroresyExistosos(null, dr["DoctodePago39"].ToString(), dr["RFC"].ToString(), dr["Proveedor"].ToString(),
			dr["Nivel"].ToString(),MensajeNivel, Mensajeaccion, CorreoProveedor, "Correo no enviado a todas las direcciones");
                                ErrorNivel2 = false;
                            }
                            else
                            {
                                InsertarCorreosErroresyExistosos(true, dr["DoctodePago39"].ToString(), dr["RFC"].ToString(), dr["Proveedor"].ToString(),
                                                    dr["Nivel"].ToString(), "", "", CorreoProveedor, "Correo Enviado");
                                ErrorNivel2 = false;
                            }
                        }

					
					}
				}


				// Normal end: the wait form is closed before the modal results dialog opens.
				if (splashScreenManager1.IsSplashFormVisible == true)
				{
					splashScreenManager1.CloseWaitForm();
					this.Cursor = Cursors.Default;
				}

				// dt is emptied before the dialog opens, so the next run rebuilds it from the
				// grid; dt_Errores is bound to the dialog's grid and emptied only after the dialog
				// closes.
				dt.Clear();

				AuditaNET.Forms.Paper.xANP100021 form = new Forms.Paper.xANP100021();
				form.ErroresgridControl.DataSource = dt_Errores;
				form.ShowDialog();

				dt.Clear();
				dt_Errores.Clear();
			}
			catch (Exception err)
			{
				// Any exception, such as an SMTP failure, stops the remaining rows. Rows handled
				// before it stay sent and logged, both tables are emptied, and the full exception
				// text is shown.
				if (splashScreenManager1.IsSplashFormVisible == true)
				{
					splashScreenManager1.CloseWaitForm();
					this.Cursor = Cursors.Default;
				}
				dt.Clear();
				dt_Errores.Clear();
				MessageBox.Show(err.ToString(), "Envio de Notificaciones", MessageBoxButtons.OK);
			}

		}
		#endregion

		#region Creacion de Plantilla Proveedores

		/// <summary>
		/// Builds the HTML table rows for one grid group. It reads each child row of the group at
		/// currentRowHandle and keeps those with Notificar "True" whose status is "R" with the
		/// given document, or "V" with any document. The header row is written once, before the
		/// first kept row. If no row is kept, it returns an empty string without the closing table
		/// tags.
		/// </summary>
		public string CreacionPlantillaProveedores(string DoctoPago39, Int32 childCount, Int32 currentRowHandle)
		{
			GridView TempGridView = ReporteComparativogridView;
			string ID = string.Empty;
			string Status = string.Empty;
			string Notificar = string.Empty;
			string Docto39 = string.Empty;
			Boolean Encabezado = true;
			int añoVencimiento = 0;
			StringBuilder HTML = new StringBuilder();
			ArrayList childRows = new ArrayList();

			for (int i = 0; i <= childCount - 1; i++)
			{

				// childRows holds one row at a time: it is added here, processed by the inner loop
				// at index 0 and removed at the end, so the inner loop runs once per child.
				int row = TempGridView.GetChildRowHandle(currentRowHandle, i);
				childRows.Add(ReporteComparativogridView.GetRow(row));

				for (int id = 0; id < childRows.Count; id++)
				{
					DataRow dr = (childRows[id] as DataRowView).Row;
					Status = dr["StatusP"].ToString();
					Notificar = dr["Notificar"].ToString();
					Docto39 = dr["DoctodePago39"].ToString();


					//Revisamos el Status y si esta marcado Notificar
					if ((Docto39 == DoctoPago39 && Status == "R" && Notificar == "True") || (Status == "V" && Notificar == "True"))
					{

						if (Encabezado)
						{
							HTML.AppendFormat("<CENTER><TABLE BORDER='0' WIDTH=1568><tr bgcolor='#6699FF'>{0}", Environment.NewLine);
							HTML.AppendFormat("<TD WIDTH=91>No. Planta</TD>{0}", Environment.NewLine);
							HTML.AppendFormat("<TD WIDTH=148>No. Proveedor</TD>{0}", Environment.NewLine);
							HTML.AppendFormat("<TD WIDTH=125>No. Factura</TD>{0}", Environment.NewLine);
							HTML.AppendFormat("<TD WIDTH=115>Fecha Factura</TD>{0}", Environment.NewLine);
							HTML.AppendFormat("<TD WIDTH=67>Moneda</TD>{0}", Environment.NewLine);
							HTML.AppendFormat("<TD WIDTH=132>Importe Factura</TD>{0}", Environment.NewLine);
							HTML.AppendFormat("<TD WIDTH=162>Documento Pago</TD>{0}", Environment.NewLine);
							HTML.AppendFormat("<TD WIDTH=120>Fecha de Pago</TD>{0}", Environment.NewLine);
							HTML.AppendFormat("<TD WIDTH=109>Monto Pagado</TD>{0}", Environment.NewLine);
							HTML.AppendFormat("<TD WIDTH=457>UUIDFactura</TD>{0}", Environment.NewLine);
							HTML.AppendFormat("</tr>{0}", Environment.NewLine);

							Encabezado = false;

						}

						// Convert.ToDateTime parses the cell text with the current culture; the
						// dates are written as dd/MM/yyyy.
						DateTime FechaRegistro = System.Convert.ToDateTime(dr["FechaRegistro"].ToString());
						DateTime FechaPago = System.Convert.ToDateTime(dr["FechaPago"].ToString());

                        HTML.AppendFormat("<TR>{0}", System.Environment.NewLine);
						HTML.AppendFormat("<TD>{0}</TD>", dr["CCPlanta"].ToString());
						HTML.AppendFormat("<TD>{0}</TD>", dr["NumeroProveedor"].ToString());
						HTML.AppendFormat("<TD>{0}</TD>", dr["Factura"].ToString());
						HTML.AppendFormat("<TD>{0}</TD>", FechaRegistro.ToString("dd/MM/yyyy"));
						HTML.AppendFormat("<TD>{0}</TD>", dr["Moneda"].ToString());
						HTML.AppendFormat("<TD>{0}</TD>", dr["Monto"].ToString());
						HTML.AppendFormat("<TD>{0}</TD>", dr["DoctodePago39"].ToString());
						HTML.AppendFormat("<TD>{0}</TD>", FechaPago.ToString("dd/MM/yyyy"));
						HTML.AppendFormat("<TD>{0}</TD>", dr["MontoPagoFactura"].ToString());
						HTML.AppendFormat("<TD>{0}</TD>", dr["UUID"].ToString());
						// The format string has no placeholder, so the newline argument is ignored
						// and "</TR>" is appended on its own.
						HTML.AppendFormat("</TR>", Environment.NewLine);


						añoVencimiento += 1;

					}


					añoVencimiento += 1;

					childRows.RemoveAt(0);
				}
			}
			// Closing tags are added only when a row was written; the caller treats an empty
			// result as "no email for this document".
			if (!string.IsNullOrEmpty(HTML.ToString()))
			{
				HTML.AppendFormat("</TABLE></CENTER>{0}", Environment.NewLine);
			}


			return ID = HTML.ToString();
		}

		#endregion

		#region Creacion de Plantilla Contacto

		/// <summary>
		/// Loads the template named "Templete Paper 02" and fills in the supplier name and number.
		/// The placeholders are replaced only when a template with Id &gt; 0 comes back; otherwise
		/// its body is returned unchanged.
		/// </summary>
		public string CreacionPlantallaContactos(string NombreProveedor, string NumProveedor)
		{
			CLS_EmailTemplate Email = new CLS_EmailTemplate();
			CLS_EmailTemplateInfo EmailTemplateTest = Email.GetEmailTemplate("Templete Paper 02");
			string ID = string.Empty;

			if (EmailTemplateTest != null && EmailTemplateTest.Id > 0)
			{

				EmailTemplateTest.Body = EmailTemplateTest.Body.Replace("@NombreProveedor", NombreProveedor);

				EmailTemplateTest.Body = EmailTemplateTest.Body.Replace("@NumeroProveedor", NumProveedor);


			}

			return ID = EmailTemplateTest.Body;

		}


		#endregion

		#region Procedimientos
		/// <summary>
		/// Defines dt's columns. Their order is the contract with CargarTablaProveedores, which
		/// writes indexes 0 to 12, and the names are read by EnvioNotificaciones. MontoPagoFactura
		/// is the only typed column (Double).
		/// </summary>
		private void CrearTablaTempProveedores()
		{
			dt.Columns.Add("DoctodePago39");
			dt.Columns.Add("Body");
			dt.Columns.Add("Correo");
			dt.Columns.Add("Tipo");
			dt.Columns.Add("MontoPagoFactura", typeof(Double));
			dt.Columns.Add("FechaPago");
			dt.Columns.Add("Plantilla");
			dt.Columns.Add("RFC");
			dt.Columns.Add("Proveedor");
			dt.Columns.Add("CorreoProveedor");
			dt.Columns.Add("Nivel");
            dt.Columns.Add("Errores");
            dt.Columns.Add("MonedaSAP");

        }

		/// <summary>
		/// Collects one dt row for each grid group that has notified rows. For each group it takes
		/// the header data from the first child, then the template from the children with Notificar
		/// "True". When dt has no row for that document yet, it adds the HTML body, the complement
		/// errors, the contact level and the matching contact list.
		/// </summary>
		private void CargarTablaProveedores(GridView View)
		{

			GridView TempGridView = View;
			string Cuerpo = string.Empty;
			string ID = string.Empty;
			string Nombre = string.Empty;
			string Correo = string.Empty;
			string CorreoProveedor = string.Empty;
			string Plantilla = string.Empty;
			string NoProveedor = string.Empty;
			String RFCProveedor = string.Empty;
			String tipo = string.Empty;
			DateTime PagoFactura = new DateTime();
			String TCade = string.Empty;
			String Notificar = "False";
			String Grupopreveedor = string.Empty;
			String AreaVentas = string.Empty;
			String CorreoNivel1 = string.Empty;
			Int32 Nivel = 0;

			String ErrorComplemento = string.Empty;
            String Monedasap = string.Empty;
			String UUIDFactura = string.Empty;

			//Filas del proveedor

			for (int groupIndex = 0; groupIndex < TempGridView.RowCount; groupIndex++)
			{

				// RowCount counts group rows and expanded data rows together; only group rows are
				// processed, and data rows reached by this index are skipped.
				int rowHandle = TempGridView.GetVisibleRowHandle(groupIndex);
				if (TempGridView.IsGroupRow(rowHandle))
				{
					ArrayList childRows = new ArrayList();
					ArrayList childRows1 = new ArrayList();
					int childCount = TempGridView.GetChildRowCount(rowHandle);


					// Runs once, so only the group's first child supplies the document, dates,
					// amount, currency, supplier and contact data.
					for (int i = 0; i < 1; i++)
					{
						int row = TempGridView.GetChildRowHandle(rowHandle, i);
						childRows.Add(TempGridView.GetRow(row));

						for (int id = 0; id < childRows.Count; id++)
						{
							DataRow dr = (childRows[id] as DataRowView).Row;

							Correo = dr["PVCorreo"].ToString();
							Nombre = dr["Nombre"].ToString();
							NoProveedor = dr["NumeroProveedor"].ToString();
							RFCProveedor = dr["RFCProveedor"].ToString();
							ID = dr["DoctodePago39"].ToString();
							// The cast needs the FechaPago cell to hold a DateTime.
							PagoFactura = (DateTime)dr["FechaPago"];
							TCade = dr["MontoPagoFactura"].ToString();
							CorreoNivel1 = dr["ListaCorreos"].ToString();
							Notificar = dr["Notificar"].ToString();
							UUIDFactura = dr["UUID"].ToString();
							Grupopreveedor = dr["CompanyCode"].ToString();
							AreaVentas = dr["ProfitCenter"].ToString();
                            Monedasap = dr["Moneda"].ToString();
						}
					}


					for (int i = 0; i <= childCount - 1; i++)
					{

						//Obtenemos los datos de cada Docto del Proveedor
						int row = TempGridView.GetChildRowHandle(rowHandle, i);
						childRows1.Add(View.GetRow(row));
					}

					int sinrevisar = 0;

					// Plantilla is overwritten for each notified child, so the value for the last
					// notified child in the group is kept.
					for (int Notific = 0; Notific < childRows1.Count; Notific++)
					{
						DataRow dr1 = (childRows1[Notific] as DataRowView).Row;

						if (dr1["Notificar"].ToString() == "True")
						{
							Plantilla = SelecciondePlantilla(dr1);
							sinrevisar += 1;
						}

					}

					if (!string.IsNullOrEmpty(Plantilla))
					{

						// Single quotes are doubled for the DataTable.Select filter syntax; a
						// document already in dt is not added a second time.
						DataRow[] TablaFiltrada = dt.Select("DoctodePago39='" + ID.Replace("'", "''") + "'");

						//Si no se encuentra el Docto de Pago39, re registra
						if (TablaFiltrada.Length == 0)
						{
							DataRow dr = dt.NewRow();

							//Obtenemos la tabla
							Cuerpo = CreacionPlantillaProveedores(ID, childCount, rowHandle);
							//Obtenemos los errores
							ErrorComplemento = GetErroresComplemento(ID, childCount, rowHandle);
							tipo = "P";

							//Correo del Proveedor
							CorreoProveedor = Correo;

							// Templates 1–2 map to level 0 with no contact list, 3–5 to level 1
							// and 6 to level 2. Any other name keeps the ListaCorreos value read
							// from the first child and the Nivel left from an earlier group.
							if(Plantilla == "Plantilla 1" || Plantilla  == "Plantilla 2")
							{
								CorreoNivel1 = string.Empty;
								Nivel = 0;
							}

							if (Plantilla == "Plantilla 3" || Plantilla == "Plantilla 4" || Plantilla == "Plantilla 5")
							{
								CorreoNivel1 = ListaCorresosCC(Correo, 1, Grupopreveedor, AreaVentas);
								Nivel = 1;
							}

							if (Plantilla == "Plantilla 6")
							{
								CorreoNivel1 = ListaCorresosCC(Correo, 2, Grupopreveedor, AreaVentas);
								Nivel = 2;
							}

							//Entregar los valores al dt
							if (!string.IsNullOrEmpty(Cuerpo))
							{
								DataRow row = dt.NewRow();

								// Indexes follow the column order set in
								// CrearTablaTempProveedores.
								row[0] = ID;
								row[1] = Cuerpo;
								row[2] = CorreoNivel1; //Correo Enviado a cada Nivel
								row[3] = tipo;
								row[4] = TCade;
								row[5] = PagoFactura.ToString("dd/MM/yyyy");
								row[6] = Plantilla;
								row[7] = RFCProveedor;
								row[8] = Nombre;
								row[9] = CorreoProveedor; //Correo del Proveedor
								row[10] = Nivel; //Nivel del Contacto al que se envia
								row[11] = ErrorComplemento; //Errores en el Compelemento
                                row[12] = Monedasap; //Moneda SAP
                                dt.Rows.Add(row);

								//Poner las variables defualt de como recibe el proveedor/plantilla

								CorreoNivel1 = string.Empty;
								// Reset after each added row so the next group starts without this
								// group's addresses and template.
								CorreoProveedor = string.Empty;
								Plantilla = string.Empty;

							}
						}
					}
				}
			}
		}

		#endregion

		#region RowColor

		/// <summary>
		/// Gives the cell's background and text the same colour, so the text takes the row's status
		/// colour.
		/// </summary>
		private void ValidarStatusColores(RowCellStyleEventArgs e,
											   Color ColorSatus)
		{

			e.Appearance.BackColor = ColorSatus;
			e.Appearance.ForeColor = ColorSatus;
		}



		#endregion
	}
}
