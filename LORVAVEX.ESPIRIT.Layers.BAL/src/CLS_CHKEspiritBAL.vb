Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports System.Drawing
Imports LORVAVEX.ESPIRIT.Layers.DAL
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Interfaces
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.DataAccessObjects
Imports LORVAVEX.MINETRA.Layers.DAL

Partial Public Class CLS_CHKEspiritBAL : Inherits CLS_AssemblyStructure

#Region "Structure Verification"

	''' <summary>
	''' Verifica la estructura completa del menú de Espirit
	''' </summary>
	Private Sub VerifyEspiritMenu()

		' The check reads only the root options, those with ParentId 0, for program code
		' "Espirit". If even one exists, the If below is skipped and no menu item is created or
		' added. If the result is null or empty, the whole tree is built in one pass. Each
		' CreateMenuItem or CreateMenuOption call returns an integer id, which is then passed as
		' the parent of later entries. So a parent's Dim must come before its children. BOOK
		' options take their target from objCatalog.GetId by catalog name, not from an executable.
		' Nothing here removes entries created before a failure; the Catch only rethrows.
		Try

			'Criterios de búsqueda del Menú
			Dim objMenuCriteria As New CLS_MenuInfo

			'Libro de catálogos
			Dim objCatalog As New CLS_Book

			'Objeto para accion y libro
			Dim ObjSubSet As New CLS_SubSet

			'Nombre del programa
			objMenuCriteria.ProgramCode = "Espirit"

			'Es una opción principal
			objMenuCriteria.ParentId = 0

			'Proveedor de menú
			Dim objMenuProvider As New CLS_MENU

			'Obtenemos las opciones principales
			Dim arrMenuOptions As List(Of CLS_MenuInfo) = objMenuProvider.FindBy(objMenuCriteria)

			'Validamos existencia
			If arrMenuOptions Is Nothing _
			 OrElse arrMenuOptions.Count = 0 _
			 Then
				' Si el menú no existe, lo creamos
				Dim intOptMan As Integer = objMenuProvider.CreateMenuItem(0, _
																			   "Configuración", _
																			   "Configuración", _
																			   "Espirit")
				'Sub-Menu Empresa
				Dim intOptMenuEmpresa As Integer = objMenuProvider.CreateMenuItem(intOptMan, _
																			   "Empresa", _
																			   "Empresa", _
																			   "Espirit")

				' Creamos la opcion de menú de Empresa
				'Grupos Empresariales
				Dim intOptGruposMant As Integer = _
							  objMenuProvider.CreateMenuOption(intOptMenuEmpresa, _
															   "Grupo Empresarial", _
															   "Grupo Empresarial", _
															   "EXE", _
															   "CAPTURAS.exe", _
															   "&USR &PASS 76", _
															   CLS_Image.ConvertImageToByteArray(My.Resources.Grupos, Imaging.ImageFormat.Jpeg), _
															   "http://www.ayuda.example/ESPIRIT/Grupo_Empresarial/Grupo_Empresarial.html", _
															   "Espirit")
				'Empresas
				Dim intOptEmpresa As Integer = _
							   objMenuProvider.CreateMenuOption(intOptMenuEmpresa, _
																"Empresa", _
																"Empresa", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 56", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Empresa, Imaging.ImageFormat.Jpeg), _
																"http://www.ayuda.example/ESPIRIT/Empresa/Empresa.html", _
																"Espirit")
				'Registro Patronal
				Dim intOptReg As Integer = _
							   objMenuProvider.CreateMenuOption(intOptMenuEmpresa, _
																"Registro Patronal", _
																"Registro Patronal", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 57", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Registro_Patronal, Imaging.ImageFormat.Jpeg), _
																" http://www.ayuda.example/ESPIRIT/Registro_Patronal/Registro-Patronal.html", _
																"Espirit")
				'Sucursal
				Dim intOptSuc As Integer = _
							   objMenuProvider.CreateMenuOption(intOptMenuEmpresa, _
																"Sucursales", _
																"Sucursales", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 58", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Sucursal, Imaging.ImageFormat.Jpeg), _
																" http://www.ayuda.example/ESPIRIT/Sucursal/Sucursal.html", _
																"Espirit")
				'Centros de costo
				Dim intOptCostos As Integer = _
							   objMenuProvider.CreateMenuOption(intOptMenuEmpresa, _
																"Centros de Costo", _
																"Centros de Costo", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 60", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Centro_Costo, Imaging.ImageFormat.Jpeg), _
																" http://www.ayuda.example/ESPIRIT/Centros_de_Costos/Centros_de_Costos.html", _
																"Espirit")

				'Divisiones
				Dim intOptDiviciones As Integer = _
							   objMenuProvider.CreateMenuOption(intOptMenuEmpresa, _
																"Divisiones", _
																"Diviciones", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 78", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Divisiones, Imaging.ImageFormat.Jpeg), _
																" http://www.ayuda.example/ESPIRIT/Divisiones/Divisiones.html", _
																"Espirit")
				'Tipos de Integracion
				Dim intOptIntegracion As Integer = _
							   objMenuProvider.CreateMenuOption(intOptMenuEmpresa, _
																"Tipos de Integracion", _
																"Tipos de Integracion", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 53", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Integracion, Imaging.ImageFormat.Jpeg), _
																" http://www.ayuda.example/ESPIRIT/Tipos_Integracion/Tipos_Integracion.html", _
																"Espirit")

				'Departamentos 
				Dim intOptDepartamFam As Integer = _
							 objMenuProvider.CreateMenuItem(intOptMenuEmpresa, _
															"Departamentos", _
															"Departamentos", _
															"Espirit")
				'Categorias
				Dim intOptCategorias As Integer = _
									   objMenuProvider.CreateMenuOption(intOptDepartamFam, _
																		"Categorias", _
																		"Categorias", _
																		"EXE", _
																		"CAPTURAS.exe", _
																		"&USR &PASS 88", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Departamentos, Imaging.ImageFormat.Jpeg), _
																		" http://www.ayuda.example/ESPIRIT/Departamentos/Departamentos.html", _
																		"Espirit")
				'Departamentos
				Dim intOptDepartamentos As Integer = _
									   objMenuProvider.CreateMenuOption(intOptDepartamFam, _
																		"Departamentos", _
																		"Departamentos", _
																		"EXE", _
																		"CAPTURAS.exe", _
																		"&USR &PASS 61", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Departamentos, Imaging.ImageFormat.Jpeg), _
																		" http://www.ayuda.example/ESPIRIT/Departamentos/Departamentos.html", _
																		"Espirit")
				'Puestos 
				Dim intOptPuestos As Integer = _
							 objMenuProvider.CreateMenuItem(intOptMenuEmpresa, _
															"Puestos", _
															"Puestos", _
															"Espirit")
				' Puestos unicos
				Dim intOptPuestosU As Integer = _
							 objMenuProvider.CreateMenuOption(intOptPuestos, _
																"Puestos Unicos", _
																"Puestos Unicos", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 89", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Puestos, Imaging.ImageFormat.Jpeg), _
																" http://www.ayuda.example/ESPIRIT/Puestos/Puestos.html", _
																"Espirit")
				'Catalogos de Puestos
				Dim intOptPuestosCat As Integer = _
							  objMenuProvider.CreateMenuOption(intOptPuestos, _
																"Catalogo Puestos", _
																"Catalogo Puestos", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 62", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Puestos, Imaging.ImageFormat.Jpeg), _
																" http://www.ayuda.example/ESPIRIT/Puestos/Puestos.html", _
																"Espirit")

				' Grupo de puestos
				Dim intOptGpoPuestos As Integer = _
							 objMenuProvider.CreateMenuOption(intOptPuestos, _
																"Grupo Puestos", _
																"Grupo Puestos", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 87", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Puestos, Imaging.ImageFormat.Jpeg), _
																" http://www.ayuda.example/ESPIRIT/Puestos/Puestos.html", _
																"Espirit")
				'Frecuencia de pago 
				Dim intOptPago As Integer = _
							 objMenuProvider.CreateMenuOption(intOptMenuEmpresa, _
															"Frecuencias de Pago", _
															"Frecuencias de Pago", _
															"EXE", _
															"CAPTURAS.exe", _
															"&USR &PASS 52", _
													CLS_Image.ConvertImageToByteArray(My.Resources.Frecuencia_Pago, Imaging.ImageFormat.Jpeg), _
															" http://www.ayuda.example/ESPIRIT/Frecuencias_de_Pago/Frecuencias_de_Pago.html", _
															"Espirit")
				'Configura Datos Extras
				Dim intOptDatos As Integer = _
							   objMenuProvider.CreateMenuOption(intOptMenuEmpresa, _
																"Conf. Datos Extras", _
																"Conf. Datos Extras", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 13", _
														CLS_Image.ConvertImageToByteArray(My.Resources.Datos_Extras, Imaging.ImageFormat.Jpeg), _
																" http://www.ayuda.example/ESPIRIT/Datos_Extras/Datos_Extras.html", _
																"Espirit")
				'Staffing
				Dim intOptStaffing As Integer = _
							   objMenuProvider.CreateMenuOption(intOptMenuEmpresa, _
																"Staffing", _
																"Staffing", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 34", _
														CLS_Image.ConvertImageToByteArray(My.Resources.Staffing, Imaging.ImageFormat.Jpeg), _
																" http://www.ayuda.example/ESPIRIT/Staffing/Staffing.html", _
																"Espirit")
				'Parametros
				Dim intOptParametros As Integer = _
							   objMenuProvider.CreateMenuOption(intOptMenuEmpresa, _
																"Parametros", _
																"Parametros", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 59", _
														CLS_Image.ConvertImageToByteArray(My.Resources.Parametros, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")
				'Generales
				Dim intOptMenuGener As Integer = _
						   objMenuProvider.CreateMenuItem(intOptMan, _
															   "Generales", _
															   "Generales", _
															   "Espirit")
				'Estado Federativo
				Dim intOptEstFed As Integer = _
							   objMenuProvider.CreateMenuOption(intOptMenuGener, _
																"Entidad Federativa", _
																"Entidad Federativa", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 72", _
														CLS_Image.ConvertImageToByteArray(My.Resources.Entidad_Federativa, Imaging.ImageFormat.Jpeg), _
																" http://www.ayuda.example/ESPIRIT/Entidades_Federativas/Entidades_Federativas.html", _
																"Espirit")
				'Tipo de Incapacidad
				Dim intOptTipInc As Integer = _
							   objMenuProvider.CreateMenuOption(intOptMenuGener, _
																"Tipos de Incapacidad", _
																"Tipos de Incapacidad", _
																"BOOK", _
																objCatalog.GetId("Tipo de Incapacidad"), _
														CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Incapacidad, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")
				'Tipo de Movimiento
				Dim intOptTipMov As Integer = _
							   objMenuProvider.CreateMenuOption(intOptMenuGener, _
																"Tipos de Movimientos", _
																"Tipos de Movimientos", _
																"BOOK", _
																objCatalog.GetId("Tipo de Movimiento"), _
														CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Movimientos, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")
				'Tipo de Ausentismos
				Dim intOptTipAus As Integer = _
							   objMenuProvider.CreateMenuOption(intOptMenuGener, _
																"Tipo de Ausentismos", _
																"Tipo de Ausentismos", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 66", _
													CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Ausentismos, Imaging.ImageFormat.Jpeg), _
																" http://www.ayuda.example/ESPIRIT/Tipos_Ausentismos/Tipos_Ausentismos.html", _
																"Espirit")
				'Tipo de Bajas
				Dim intOptTipBaj As Integer = _
							   objMenuProvider.CreateMenuOption(intOptMenuGener, _
																"Tipo de Bajas", _
																"Tipo de Bajas", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 68", _
													CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Baja, Imaging.ImageFormat.Jpeg), _
																" http://www.ayuda.example/ESPIRIT/Tipos_Baja/Tipos_Baja.html", _
																"Espirit")
				'Causa de cambio de puesto
				Dim intOptCauCamPto As Integer = _
						   objMenuProvider.CreateMenuOption(intOptMenuGener, _
															"Causa Cambio Puesto", _
															"Causa Cambio Puesto", _
															"EXE", _
															"CAPTURAS.exe", _
															"&USR &PASS 67", _
													CLS_Image.ConvertImageToByteArray(My.Resources.Cambio_Puesto, Imaging.ImageFormat.Jpeg), _
															" http://www.ayuda.example/ESPIRIT/Causa_Cambio_Puesto/Causa_Cambio_Puesto.html", _
															"Espirit")
				'Clasificacion de bajas
				Dim intOptClassBaj As Integer = _
						   objMenuProvider.CreateMenuOption(intOptMenuGener, _
															"Clasificacion Baja", _
															"Clasificacion Baja", _
															"EXE", _
															"CAPTURAS.exe", _
															"&USR &PASS 69", _
														CLS_Image.ConvertImageToByteArray(My.Resources.Clasificacion_Baja, Imaging.ImageFormat.Jpeg), _
															" http://www.ayuda.example/ESPIRIT/Clasificacion_Bajas/Clasificacion_Bajas.html", _
															"Espirit")
				'Bancos
				Dim intOptBanco As Integer = _
							   objMenuProvider.CreateMenuOption(intOptMenuGener, _
																"Bancos", _
																"Bancos", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 70", _
														CLS_Image.ConvertImageToByteArray(My.Resources.Bancos, Imaging.ImageFormat.Jpeg), _
																" http://www.ayuda.example/ESPIRIT/Bancos/Bancos.html", _
																"Espirit")
				'Material Resguardo
				Dim intOptMateriales As Integer = _
							   objMenuProvider.CreateMenuOption(intOptMenuGener, _
																"Material de Resguardo", _
																"Material de Resguardo", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 71", _
														CLS_Image.ConvertImageToByteArray(My.Resources.Material_Resguardo, Imaging.ImageFormat.Jpeg), _
																" http://www.ayuda.example/ESPIRIT/Materiales/Materiales.html", _
																"Espirit")

				'Escolaridad
				Dim intOptEsc As Integer = _
							objMenuProvider.CreateMenuItem(intOptMenuGener, _
															   "Escolaridad", _
															   "Escolaridad", _
															   "Espirit")
				'Instituciones Educativas
				Dim intOptInstEDucativas As Integer = _
							   objMenuProvider.CreateMenuOption(intOptEsc, _
																"Instituciones", _
																"Instituciones", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 75", _
														CLS_Image.ConvertImageToByteArray(My.Resources.Instituciones, Imaging.ImageFormat.Jpeg), _
																" http://www.ayuda.example/ESPIRIT/Instituciones_Educativas/Instituciones_Educativas.html", _
																"Espirit")
				'Nivel Academico
				Dim intOptNivAcademico As Integer = _
						   objMenuProvider.CreateMenuOption(intOptEsc, _
															"Nivel Academico", _
															"Nivel Academico", _
															"EXE", _
															"CAPTURAS.exe", _
															"&USR &PASS 73", _
														CLS_Image.ConvertImageToByteArray(My.Resources.Nivel_Academico, Imaging.ImageFormat.Jpeg), _
															" http://www.ayuda.example/ESPIRIT/Nivel_Academico/Nivel_Academico.html", _
															"Espirit")

				' Grado Academico
				Dim intOptGradoAcademico As Integer = _
						   objMenuProvider.CreateMenuOption(intOptEsc, _
															"Grado Academico", _
															"Grado Academico", _
															"EXE", _
															"CAPTURAS.exe", _
															"&USR &PASS 74", _
														CLS_Image.ConvertImageToByteArray(My.Resources.Grado_Academico, Imaging.ImageFormat.Jpeg), _
															" http://www.ayuda.example/ESPIRIT/Grados_Academicos/Grados_Academicos.html", _
															"Espirit")

				'Nomina
				Dim intOptMenuNomina As Integer = _
						   objMenuProvider.CreateMenuItem(intOptMan, _
															   "Nomina", _
															   "Nomina", _
															   "Espirit")
				'Configuración de calculo de impuestos
				Dim intOptConfigISPT As Integer = objMenuProvider.CreateMenuOption(intOptMenuNomina, _
																"Conf. Tipo Cálculo", _
																"Conf. Tipo Cálculo", _
																"BOOK", _
																objCatalog.GetId("Conf. de Cal. ISPT"), _
														CLS_Image.ConvertImageToByteArray(My.Resources.Tipo_Calculo, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")
				'Tablas impositivas
				Dim intOptTabImp As Integer = objMenuProvider.CreateMenuOption(intOptMenuNomina, _
																"Tablas Art 113 y 115", _
																"Tablas Art 113 y 115", _
																"BOOK", _
																objCatalog.GetId("Tablas Art. 113 y 115"), _
													CLS_Image.ConvertImageToByteArray(My.Resources.Tablas_Impuestos, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")

				'Subsidio al empleo
				Dim intOptArt114 As Integer = _
						  objMenuProvider.CreateMenuOption(intOptMenuNomina, _
															"Tablas Art 114", _
															"Tablas Art 1134", _
															"BOOK", _
															objCatalog.GetId("Tabla Art. 114"), _
													CLS_Image.ConvertImageToByteArray(My.Resources.Tablas_Impuestos, Imaging.ImageFormat.Jpeg), _
															" ", _
															"Espirit")
				'Catalogo de Conceptos
				Dim intOpCatConceptos As Integer = objMenuProvider.CreateMenuOption(intOptMenuNomina, _
																"Catálogo Conceptos", _
																"Catálogo Conceptos", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 51", _
													CLS_Image.ConvertImageToByteArray(My.Resources.Catalogo_Conceptos, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")

				'Conceptos Exentos
				Dim intOptConcExen As Integer = objMenuProvider.CreateMenuOption(intOptMenuNomina, _
																"Conceptos Exentos", _
																"Conceptos Exentos", _
																"BOOK", _
																objCatalog.GetId("Conceptos Excentos"), _
													CLS_Image.ConvertImageToByteArray(My.Resources.Conceptos_Exentos, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")

				'Informativas
				Dim intOptDEM As Integer = _
						   objMenuProvider.CreateMenuItem(intOptMenuNomina, _
															   "Informativas DEM", _
															   "Informativas DEM", _
															   "Espirit")
				'Secciones
				Dim intOptSeccion As Integer = _
							   objMenuProvider.CreateMenuOption(intOptDEM, _
																"Secciones", _
																"Secciones", _
																"EXE", _
																"DEM.exe", _
																"&USR &PASS 92", _
													CLS_Image.ConvertImageToByteArray(My.Resources.Secciones_DEM, Imaging.ImageFormat.Jpeg), _
																" http://www.ayuda.example/ESPIRIT/Secciones_Declaracion_DEM/Secciones_Declaracion_DEM.html", _
																"Espirit")
				'Configura Declaracion
				Dim intOptConf As Integer = _
							   objMenuProvider.CreateMenuOption(intOptDEM, _
																"Conf. Declaracion", _
																"Conf. Declaracion", _
																"EXE", _
																"DEM.exe", _
																"&USR &PASS 93", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Conf_Declaracion, Imaging.ImageFormat.Jpeg), _
																" http://www.ayuda.example/ESPIRIT/Configura_Declaracion_DEM/Configura_Declaracion_DEM.html", _
																"Espirit")
				'Reportes
				Dim intOptReportesGenerales As Integer = _
						   objMenuProvider.CreateMenuItem(intOptMan, _
															   "Reportes", _
															   "Reportes", _
															   "Espirit")
				' Catálogos Generales
				Dim intOptCatalGral As Integer = objMenuProvider.CreateMenuOption(intOptReportesGenerales, _
																"Catálogos Generales", _
																"Catálogos Generales", _
																"EXE", _
																"REPRH.exe", _
																"&USR &PASS 9F", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Catalogo_Generales, Imaging.ImageFormat.Jpeg), _
																" http://www.ayuda.example/ESPIRIT/Catalogos_Reportes_Generales/Catalogos_Reportes_Generales.html", _
																"Espirit")
				'Seguro Social
				Dim intOptSegSoc2 As Integer = _
						   objMenuProvider.CreateMenuItem(intOptMan, _
															   "Seguro Social", _
															   "Seguro Social", _
															   "Espirit")
				'Salarios Minimos
				Dim intOptSalMin As Integer = objMenuProvider.CreateMenuOption(intOptSegSoc2, _
																"Salarios Minimos", _
																"Salarios Minimos", _
																"BOOK", _
																objCatalog.GetId("historial de minimos"), _
															 CLS_Image.ConvertImageToByteArray(My.Resources.Salarios_Minimos, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")
				' Factores de Calculo
				Dim intOptFactCalculo As Integer = _
							   objMenuProvider.CreateMenuItem(intOptSegSoc2, _
																"Factores Cuotas IMSS", _
																"Factores Cuotas IMSS", _
																"Espirit")
				'Porcentaje de pagos
				Dim intOptPorcPag As Integer = _
							   objMenuProvider.CreateMenuOption(intOptFactCalculo, _
																"Porcentajes de Pagos", _
																"Porcentajes de Pagos", _
																"BOOK", _
																objCatalog.GetId("cuotas imss"), _
														   CLS_Image.ConvertImageToByteArray(My.Resources.Porcentaje_Pagos, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")
				'INPC y Recargos
				Dim intOptIncNomba As Integer = _
							   objMenuProvider.CreateMenuOption(intOptFactCalculo, _
																"INPC y Recargos", _
																"INPC y Recargos", _
																"BOOK", _
																objCatalog.GetId("Incapacidades"), _
														   CLS_Image.ConvertImageToByteArray(My.Resources.INPC_Recargos, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")
				'UMAs
				Dim intOptUMA As Integer = _
					  objMenuProvider.CreateMenuItem(intOptSegSoc2, _
																"UMA", _
																"UMA", _
																"Espirit")
				' This is the only option under the "UMA" folder, which hangs from the Seguro
				' Social folder under Configuración. It runs CAPTURAS.exe with code 84.
				' "Pre-Nómina" also uses 84 but with REPNOM.EXE, and "Alta de Trabajadores"
				' uses it with LAYOUTS.exe. When searching for the screen this opens, match
				' both the executable and the code, not the code alone. No help page is given,
				' so the help argument is the single space used everywhere a page is missing.
				Dim intOptUMA1 As Integer = _
							objMenuProvider.CreateMenuOption(intOptUMA, _
															   "Registro del UMA", _
															   "Registro del UMA", _
															   "EXE", _
															   "CAPTURAS.exe", _
															   "&USR &PASS 84", _
														  CLS_Image.ConvertImageToByteArray(My.Resources.UMA, Imaging.ImageFormat.Jpeg), _
															   " ", _
															   "Espirit")
				' Perfiles
				Dim intOptPerfiles As Integer = _
						   objMenuProvider.CreateMenuItem(intOptMan, _
																"Perfiles", _
																"Perfiles", _
																"Espirit")
				'Configurar Perfil
				Dim intOptPerfConf As Integer = _
							 objMenuProvider.CreateMenuOption(intOptPerfiles, _
																"Configurar", _
																"Configurar", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 63", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Perfil_Configura, Imaging.ImageFormat.Jpeg), _
																" http://www.ayuda.example/ESPIRIT/Perfil_Configuracion/Perfil_Configuracion.html", _
																"Espirit")

				'Asignar Perfil
				Dim intOptPerfAsig As Integer = _
							  objMenuProvider.CreateMenuOption(intOptPerfiles, _
																"Asignar", _
																"Asignar", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 64", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Perfil_Asigna, Imaging.ImageFormat.Jpeg), _
																" http://www.ayuda.example/ESPIRIT/Perfil_Asignar/Perfil_Asignar.html", _
																"Espirit")

				'CONTROL PRESENCIA
				Dim intOptMenuPresencia As Integer = _
			Objmenuprovider.CreateMenuItem(0, _
										   "Control Presencia", _
										   "Control Presencia", _
										   "Espirit")
				'REGISTRO DE INCIDENCIAS
				Dim intOptMenuRegincidencia As Integer = _
			Objmenuprovider.CreateMenuItem(intOptMenuPresencia, _
										   "Registro Incidencias", _
										   "Registro Incidencias ", _
										   "Espirit")
				'CAPTURAS DE AUSENTISMOS 
				Dim intOptCapAusentismos As Integer = _
					Objmenuprovider.CreateMenuOption(intOptMenuRegincidencia, _
									   "Captura Ausentismos", _
									   "Captura Ausentismos", _
									   "EXE", _
									   "CAPTURAS.exe", _
									   "&USR &PASS 40", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Captura_Ausentismos, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")

				'CAPTURAS DE INCAPACIDADES
				Dim intOptCapIncapac As Integer = _
					Objmenuprovider.CreateMenuOption(intOptMenuRegincidencia, _
									   "Captura Incapacidade", _
									   "Captura Incapacidades", _
									   "EXE", _
									   "CAPTURAs.exe", _
									   "&USR &PASS 29", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Captura_Incapacidades, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")

				'CAPTURAS DE VACACIONES
				Dim intOptCapVacaciones As Integer = _
					Objmenuprovider.CreateMenuOption(intOptMenuRegincidencia, _
									   "Captura Vacaciones", _
									   "Captura Vacaciones", _
									   "EXE", _
									   "CAPTURAS.exe", _
									   "&USR &PASS 31", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Captura_Vacaciones, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")

				'CAPTURAS DE HORAS EXTRA
				Dim intOptCapHrExtra As Integer = _
					Objmenuprovider.CreateMenuOption(intOptMenuRegincidencia, _
									   "Captura Hrs. Extra", _
									   "Captura Hrs. Extra", _
									   "EXE", _
									   "CAPTURAS.exe", _
									   "&USR &PASS 38", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Captura_HrsExtra, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")

				'AUSENTISMOS POR FECHA
				Dim intOptAusPorFecha As Integer = _
					Objmenuprovider.CreateMenuOption(intOptMenuRegincidencia, _
									   "Ausentismos por Fecha", _
									   "Ausentismos por Fecha", _
									   "EXE", _
									   "CAPTURAS.exe", _
									   "&USR &PASS 32", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Ausentismos_Fecha, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")
				'REPORTES 
				Dim intOptRepCapIncapac As Integer = _
							Objmenuprovider.CreateMenuItem(intOptMenuRegincidencia, _
															"Reportes", _
															"Reportes", _
															"Espirit")

				' INCAPACIDAD 
				Dim intOptRepIncapac As Integer = _
						Objmenuprovider.CreateMenuOption(intOptRepCapIncapac, _
										   "Incapacidad", _
										   "Incapacidad", _
										   "EXE", _
										   "REPRH.exe", _
										   "&USR &PASS 8I", _
										   CLS_Image.ConvertImageToByteArray(My.Resources.Captura_Incapacidades, Imaging.ImageFormat.Jpeg), _
										   " ", _
										   "Espirit")

				' TIEMPO EXTRA 
				Dim intOptRepTiempoExtra As Integer = _
						Objmenuprovider.CreateMenuOption(intOptRepCapIncapac, _
										   "Tiempo Extra", _
										   "Tiempo Extra", _
										   "EXE", _
										   "REPNOM.exe", _
										   "&USR &PASS 9Q", _
										   CLS_Image.ConvertImageToByteArray(My.Resources.Captura_HrsExtra, Imaging.ImageFormat.Jpeg), _
										   " ", _
										   "Espirit")
				' RELACION DE AUSENTISMOS 
				Dim intOptRepRelacionAus As Integer = _
						Objmenuprovider.CreateMenuOption(intOptRepCapIncapac, _
										   "Relacion Ausentismos", _
										   "Relacion Ausentismos", _
										   "EXE", _
										   "RepRh.exe", _
										   "&USR &PASS 00", _
										   CLS_Image.ConvertImageToByteArray(My.Resources.Captura_Ausentismos, Imaging.ImageFormat.Jpeg), _
										   " ", _
										   "Espirit")
				' subMENU RELOJ CHECADOR 
				Dim intOptMenuRelojChec As Integer = _
			Objmenuprovider.CreateMenuItem(intOptMenuPresencia, _
										   "Reloj Checador", _
										   "Reloj Checador", _
										   "Espirit")
				' CONTROL_ACCESO
				Dim intOptControlAcceso As Integer = _
					 Objmenuprovider.CreateMenuOption(intOptMenuRelojChec, _
									   "Control Acceso", _
									   "Control Acceso", _
									   "EXE", _
									   "RELOJ.exe", _
									   "&USR &PASS 24", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Control_Acceso, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")

				'CONFIGURACION RELOJ 
				Dim intOptConfigReloj As Integer = Objmenuprovider.CreateMenuOption(intOptMenuRelojChec, _
									   "Configuracion Reloj", _
									   "Configuracion Reloj", _
									   "EXE", _
									   "RELOJNX.exe", _
									   "&USR &PASS 11.11", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Configura_Reloj, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")
				'MENSAJES PERSONALES
				Dim intOptMsgPersonal As Integer = Objmenuprovider.CreateMenuOption(intOptMenuRelojChec, _
									   "Mensajes Personales", _
									   "Mensajes Personales", _
									   "EXE", _
									   "RELOJ.exe", _
									   "&USR &PASS 13", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Mensajes_Personales, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")
				'USUARIOS
				Dim intOptUsuarios As Integer = Objmenuprovider.CreateMenuOption(intOptMenuRelojChec, _
									   "Usuarios", _
									   "Usuarios", _
									   "EXE", _
									   "RELOJ.exe", _
									   "&USR &PASS 30", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Usuarios, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")
				'ADMINISTRADOR DE RELOJ
				Dim intOptAdminReloj As Integer = Objmenuprovider.CreateMenuOption(intOptMenuRelojChec, _
									   "Admin. Reloj", _
									   "Admin. Reloj", _
									   "EXE", _
									   "RELOJ.exe", _
									   "&USR &PASS 31", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Admin_Reloj, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")
				'REPORTES DE ACCESO AL RELOJ 
				Dim intOptAccesoReloj As Integer = Objmenuprovider.CreateMenuOption(intOptMenuRelojChec, _
									   "Acceso Reloj", _
									   "Acceso Reloj", _
									   "EXE", _
									   "RELOJ.exe", _
									   "&USR &PASS M10", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Acceso_Reloj, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")
				' SINCRONIZACION DE LECTORES 
				Dim intOptSincLectores As Integer = Objmenuprovider.CreateMenuOption(intOptMenuRelojChec, _
									   "Sincroniza Lectores", _
									   "Sincroniza Lectores", _
									   "EXE", _
									   "RelojNX.exe", _
									   "&USR &PASS 42", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Sincronizar_Lectores, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")
				' submenu GENERALES 
				Dim intOptMenuGeneralC As Integer = _
						 Objmenuprovider.CreateMenuItem(intOptMenuPresencia, _
										   "Generales", _
										   "Generales", _
										   "Espirit")
				'HISTORIAL DE TURNOS 
				Dim intOptHistTurnos As Integer = Objmenuprovider.CreateMenuOption(intOptMenuGeneralC, _
									   "Historial de Turnos", _
									   "Historial de Turnos", _
									   "EXE", _
									   "RELOJ.exe", _
									   "&USR &PASS 27", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Historial_Turnos, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")

				'CAPTURA DE FESTIVOS 
				Dim intOptCapFestivos As Integer = Objmenuprovider.CreateMenuOption(intOptMenuGeneralC, _
									   "Captura de Festivos", _
									   "Captura de Festivos", _
									   "EXE", _
									   "RELOJ.exe", _
									   "&USR &PASS 36", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Captura_Festivos, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")

				'TURNOS Y HORARIOS
				Dim intOptTurnoHoras As Integer = Objmenuprovider.CreateMenuOption(intOptMenuGeneralC, _
									   "Turnos y Horarios", _
									   "Turnos y Horarios", _
									   "EXE", _
									   "RELOJ.exe", _
									   "&USR &PASS 22", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Turnos_Horarios, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")

				'CHECADAS DIARIAS 
				Dim intOptChecDiarias As Integer = Objmenuprovider.CreateMenuOption(intOptMenuGeneralC, _
									   "Checadas Diarias", _
									   "Checadas Diarias", _
									   "EXE", _
									   "RELOJ.exe", _
									   "&USR &PASS 25", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Checadas_Diarias, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")
				'ESQUEMA DE ROTACION 
				Dim intOptEsqRotacion As Integer = Objmenuprovider.CreateMenuOption(intOptMenuGeneralC, _
									   "Esquemas de Rotacion", _
									   "Esquemas de Rotacion", _
									   "EXE", _
									   "RELOJ.exe", _
									   "&USR &PASS 28", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Esquema_Rotacion, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")
				'ASIGNAR SUPERVISORES
				Dim intOptAsignarSupervisiceres As Integer = Objmenuprovider.CreateMenuOption(intOptMenuGeneralC, _
									   "Asignar Supervisores", _
									   "Asignar Supervisores", _
									   "EXE", _
									   "RELOJ.exe", _
									   "&USR &PASS 41", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Asignar_Supervisor, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")
				'REPORTES 
				Dim intOptRepChecadas As Integer = Objmenuprovider.CreateMenuItem(intOptMenuPresencia, _
									   "Reportes", _
									   "Reportes ", _
									   "Espirit")
				'CHECADAS DIARIAS
				Dim intOptRepChecadasDiarias As Integer = Objmenuprovider.CreateMenuOption(intOptRepChecadas, _
									   "Checadas Diarias", _
									   "Checadas Diarias", _
									   "EXE", _
									   "REPRH.exe", _
									   "&USR &PASS 9A", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Checadas_Diarias, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")
				'CONTROL_ACCESO
				Dim intOptRepCntrAcceso As Integer = Objmenuprovider.CreateMenuOption(intOptRepChecadas, _
									   "Control Acceso", _
									   "Control Acceso", _
									   "EXE", _
									   "REPRH.exe", _
									   "&USR &PASS 9X", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Control_Acceso, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")

				'LISTA DE ASISTENCIA 
				Dim intOptListAsist As Integer = Objmenuprovider.CreateMenuOption(intOptRepChecadas, _
									   "Lista de Asistencia", _
									   "Lista de Asistencia", _
									   "EXE", _
									   "REPRH.exe", _
									   "&USR &PASS 9A11", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Lista_Asistencia, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")
				'SUPERVISORES
				Dim intOptSupervisor As Integer = Objmenuprovider.CreateMenuItem(intOptMenuPresencia, _
									   "Supervisores", _
									   "Supervisores ", _
									   "Espirit")
				'CAMBIO SUPERVISOR 
				Dim intOptCambioSupervisro As Integer = Objmenuprovider.CreateMenuOption(intOptSupervisor, _
									   "Cambio Supervisores", _
									   "Cambio Supervisores", _
									   "EXE", _
									   "REPSUPERVISOR.exe", _
									   "&USR &PASS PRO02", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Cambio_Supervisor, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")

				'BLOQUEO SUPERVISOR 
				Dim intOptBloqueoSupervisro As Integer = Objmenuprovider.CreateMenuOption(intOptSupervisor, _
									   "Bloqueo Supervisor", _
									   "Bloqueo Supervisores", _
									   "EXE", _
									   "REPSUPERVISOR.exe", _
									   "&USR &PASS PRO03", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Bloqueo_Supervisor, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")
				'REPORTE SUPERVISOR 
				Dim intOptReporteSupervisor As Integer = Objmenuprovider.CreateMenuOption(intOptSupervisor, _
									   "Reporte Supervisores", _
									   "Reporte Supervisores", _
									   "EXE", _
									   "REPSUPERVISOR.exe", _
									   "&USR &PASS PRO04", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Reporte_Supervisores, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")

				'Admin. de Personal
				Dim intOptMenuPersonal As Integer = _
						   objMenuProvider.CreateMenuItem(0, _
															   "Admon. de Personal", _
															   "Admon. de Personal", _
															   "Espirit")
				' ABC de trabajadores
				Dim intOptOptAbcTraba As Integer = objMenuProvider.CreateMenuOption(intOptMenuPersonal, _
																"ABC de Trabajadores", _
																"ABC de Trabajadores", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS", _
																CLS_Image.ConvertImageToByteArray(My.Resources.ABC_Trabajadores, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")
				' Foto de trabajadores 
				Dim intOptFotos As Integer = objMenuProvider.CreateMenuOption(intOptMenuPersonal, _
																"Fotos de Trabajadores", _
																"Fotos de Trabajadores", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS FOTOS", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Foto, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")
				'Trans. de archivos
				Dim intOptTransArchivos As Integer = _
						   objMenuProvider.CreateMenuItem(intOptMenuPersonal, _
															   "Trans. de Archivos", _
															   "Trans. de Archivos", _
															   "Espirit")
				'IMSS
				Dim intOptIMSS As Integer = _
						   objMenuProvider.CreateMenuItem(intOptTransArchivos, _
															   "IMSS", _
															   "IMSS", _
															   "Espirit")
				'Interface IDSE 
				Dim intOptIDSE As Integer = objMenuProvider.CreateMenuOption(intOptIMSS, _
																"Interfase IDSE", _
																"Interfase IDSE", _
																"EXE", _
																"LAYOUTS.exe", _
																"&USR &PASS 811", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Interface_IDSE, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")

				'tabla generales 
				Dim intOptMenuTablasGrales As Integer = _
						   objMenuProvider.CreateMenuItem(intOptMenuPersonal, _
															   "Tablas Generales", _
															   "Tablas Generales", _
															   "Espirit")

				' Requisitos de contratacion
				Dim intOptReqContratacion As Integer = objMenuProvider.CreateMenuOption(intOptMenuTablasGrales, _
																"Req. Contratación", _
																"Req. Contratación", _
																"BOOK", _
																objCatalog.GetId("Req de Contratacion"), _
																CLS_Image.ConvertImageToByteArray(My.Resources.Req_Contratacion, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")
				' REPORTES 
				Dim intOptMenuRep As Integer = _
						   objMenuProvider.CreateMenuItem(intOptMenuPersonal, _
															   "Reportes", _
															   "Reportes", _
															   "Espirit")
				'Datos Infonavit
				Dim intOptSVDatosInfonavit As Integer = _
							   objMenuProvider.CreateMenuOption(intOptMenuRep, _
																"Datos C. Infonavit", _
																"Datos C. Infonavit", _
																"EXE", _
																"RepRh.exe", _
																"&USR &PASS 10", _
														  CLS_Image.ConvertImageToByteArray(My.Resources.Datos_Infonavit, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")

				'Movimientos Generales 
				Dim intOpSetMovi As Integer = _
							   objMenuProvider.CreateMenuOption(intOptMenuRep, _
																"Movimientos Grales.", _
																"Movimientos Grales.", _
																"EXE", _
																"RepRh.exe", _
																"&USR &PASS 20", _
														  CLS_Image.ConvertImageToByteArray(My.Resources.Movimientos_Grales, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")
				'REPORTE HISTORIAL LABORAL
				Dim intOptRepHist As Integer = objMenuProvider.CreateMenuOption(intOptMenuRep, _
															   "Historial Laboral", _
															   "Historial Laboral", _
															   "EXE", _
															   "REPRH.exe", _
															   "&USR &PASS 8F", _
														  CLS_Image.ConvertImageToByteArray(My.Resources.Historial_Laboral, Imaging.ImageFormat.Jpeg), _
															   " ", _
															   "Espirit")

				'REPORTES VENCIMIENTOS 
				Dim intOpVenc As Integer = _
							   objMenuProvider.CreateMenuOption(intOptMenuRep, _
																"Vencimientos", _
																"Vencimientos", _
																"EXE", _
																"RepRh.exe", _
																"&USR &PASS 30", _
														  CLS_Image.ConvertImageToByteArray(My.Resources.Vencimientos, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")

				'REPORTE EMPLEADOS SIN TARJETA DE SALUD 
				Dim intOptEmpSTSalud As Integer = objMenuProvider.CreateMenuOption(intOptMenuRep, _
															   "Empl. s/ T. Salud", _
															   "Empl. s/ T. Salud", _
															   "EXE", _
															   "REPRH.exe", _
															   "&USR &PASS 9I", _
															   CLS_Image.ConvertImageToByteArray(My.Resources.Empleados_st_Salud, Imaging.ImageFormat.Jpeg), _
															   " ", _
															   "Espirit")

				'Capacitación
				Dim intOptCapacit As Integer = _
						   objMenuProvider.CreateMenuItem(0, _
														  "Capacitación", _
														  "Capacitación", _
														  "Espirit")

				' This option sits directly under the top-level "Capacitación" folder, beside
				' the "Reportes" and "Interface" folders created after it. All three share
				' intOptCapacit as parent, so that Dim must stay above this one.
				' CAPACITACION.exe is also launched from "Historial Laboral" under Recursos
				' Humanos > Estadisticas, with code 29. The argument here ends in "MENU"
				' rather than a number. The trailing token is not always numeric, so nothing
				' that reads these strings should assume it is.
				Dim intModCapacit As Integer = _
								   objmenuprovider.CreateMenuOption(intOptCapacit, _
																	"Mod. Capacitacion", _
																	"Mod. Capacitacion", _
																	"EXE", _
																	"CAPACITACION.exe", _
																	"&USR &PASS MENU", _
																	CLS_Image.ConvertImageToByteArray(My.Resources.Mod_Capacitacion, Imaging.ImageFormat.Jpeg), _
																	" ", _
																	"Espirit")

				'SubMenu Reporte
				Dim intOptSubRep As Integer = _
						   objmenuprovider.CreateMenuItem(intOptCapacit, _
														  "Reportes", _
														  "Reportes", _
														  "Espirit")
				' The parent is intOptSubRep, the "Reportes" folder under Capacitación, not
				' the Reportes folders of other branches. Each branch keeps its own variable
				' for its Reportes folder, so copying a block between branches means changing
				' the parent variable too. REPRH.exe with code 61 is a separate target from
				' CAPTURAS.exe with code 61 ("Departamentos") and CALCULO.EXE with code 61
				' ("Ajuste Anual de ISR").
				Dim intReporteEsc As Integer = _
							   objmenuprovider.CreateMenuOption(intOptSubRep, _
																"Reporte Escolaridad", _
																"Reporte Escolaridad", _
																"EXE", _
																"REPRH.exe", _
																"&USR &PASS 61", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Reporte_Escolaridad, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")
				' This option is the second child of the Capacitación "Reportes" folder and
				' uses the same executable as the one above with code 91. No other REPRH.exe
				' option in this tree uses 91, so the pair is unique in this tree.
				Dim intReporteAsisInduccion As Integer = _
							   objmenuprovider.CreateMenuOption(intOptSubRep, _
																"Asistencia Inducción", _
																"Asistencia Inducción", _
																"EXE", _
																"REPRH.exe", _
																"&USR &PASS 91", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Asistencia_Induccion, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")
				'Interface
				Dim intOptMenuInterfac As Integer = objMenuProvider.CreateMenuItem(intOptCapacit, _
																"Interface", _
																"Interface", _
																"Espirit")

				' The executable is written "RepRh.exe" here and "REPRH.exe" or "REPRH.EXE"
				' elsewhere. Windows file lookup ignores case, so launching by file name
				' reaches the same file. Any exact string comparison on the stored name, such
				' as grouping or filtering options by executable, would treat these spellings
				' as different programs. This option is the only child of the "Interface"
				' folder under Capacitación.
				Dim intOptCursosInterface As Integer = objMenuProvider.CreateMenuOption(intOptMenuInterfac, _
																"Cursos", _
																"Cursos", _
																"EXE", _
																"RepRh.exe", _
																"&USR &PASS 8G", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Interface_Cursos, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")

				'Recursos humanos 
				Dim intOptMenuRecHum As Integer = _
						   objMenuProvider.CreateMenuItem(0, _
														  "Recursos Humanos", _
														  "Recursos Humanos", _
														  "Espirit")

				'Estadisticas 
				Dim intOptMenuEstadistica As Integer = _
							objMenuProvider.CreateMenuItem(intOptMenuRecHum, _
														   "Estadisticas", _
														   "Estadisticas", _
														   "Espirit")

				'Estadisticas de Personal: Productivo, Staffing
				Dim intOptReporteProductivoStaffin As Integer = _
				   objMenuProvider.CreateMenuOption(intOptMenuEstadistica, _
												   "Productivo-Staffin", _
												   "Productivo-Staffin", _
												   "EXE", _
												   "REPNOM.EXE", _
												   "&USR &PASS 93", _
												   CLS_Image.ConvertImageToByteArray(My.Resources.Productivo_Staffin, Imaging.ImageFormat.Jpeg), _
												   " ", _
												   "Espirit")
				'Saldos de Vacaciones
				Dim intOptReportesSaldoVac As Integer = objMenuProvider.CreateMenuOption(intOptMenuEstadistica, _
												   "Saldos Vacaciones", _
												   "Saldos Vacaciones", _
												   "EXE", _
												   "REPRH.EXE", _
												   "&USR &PASS 80", _
												   CLS_Image.ConvertImageToByteArray(My.Resources.Saldos_Vacaciones, Imaging.ImageFormat.Jpeg), _
												   " ", _
												   "Espirit")
				'Reporte de Historial Laboral
				Dim intOptReporteEstatusLaboral As Integer = _
				   objMenuProvider.CreateMenuOption(intOptMenuEstadistica, _
												   "Historial Laboral", _
												   "Historial Laboral", _
												   "EXE", _
												   "CAPACITACION.exe", _
												   "&USR &PASS 29", _
												   CLS_Image.ConvertImageToByteArray(My.Resources.Historial_Laboral1, Imaging.ImageFormat.Jpeg), _
												   " ", _
												   "Espirit")

				'Tablero de Control
				Dim intOptTableroControl As Integer = _
							objMenuProvider.CreateMenuOption(intOptMenuEstadistica, _
															"Tablero de Control", _
															"Tablero de Control", _
															"EXE", _
															"RepRh.exe", _
															"&USR &PASS 25", _
															CLS_Image.ConvertImageToByteArray(My.Resources.Tablero_Control, Imaging.ImageFormat.Jpeg), _
															" ", _
															"Espirit")

				'Aumento de Sueldos
				Dim intOptMenuAumentoSuel As Integer = objMenuProvider.CreateMenuItem(intOptMenuRecHum, _
														  "Aumento de Sueldos", _
														  "Aumento de Sueldos", _
														  "Espirit")

				'Aumento masivo
				Dim intOptAumentoMasivo As Integer = objMenuProvider.CreateMenuOption(intOptMenuAumentoSuel, _
												   "Aumento Masivo", _
												   "Aumento Masivo", _
												   "EXE", _
												   "VARIABILIDAD.exe", _
												   "&USR &PASS 50", _
												   CLS_Image.ConvertImageToByteArray(My.Resources.Aumento_Masivo, Imaging.ImageFormat.Jpeg), _
												   " ", _
												   "Espirit")
				'Borrado de Aumento
				Dim intOptBorradoAumento As Integer = objMenuProvider.CreateMenuOption(intOptMenuAumentoSuel, _
												   "Borrado de Aumento", _
												   "Borrado de Aumento", _
												   "EXE", _
												   "VARIABILIDAD.exe", _
												   "&USR &PASS 52", _
												   CLS_Image.ConvertImageToByteArray(My.Resources.Borrado_Aumento, Imaging.ImageFormat.Jpeg), _
												   " ", _
												   "Espirit")

				'Reportes
				Dim intOptReportesRecHum As Integer = _
						   objMenuProvider.CreateMenuItem(intOptMenuRecHum, _
															   "Reportes", _
															   "Reportes", _
															   "Espirit")
				'Relacion de Empleados con su sueldo 
				Dim intOpRepRelacEmpSueldo As Integer = objMenuProvider.CreateMenuOption(intOptReportesRecHum, _
												   "Relación Empleados", _
												   "Relación Empleados", _
												   "EXE", _
												   "RepRh.exe", _
												   "&USR &PASS 40", _
												   CLS_Image.ConvertImageToByteArray(My.Resources.Relacion_Empleados, Imaging.ImageFormat.Jpeg), _
												   " ", _
												   "Espirit")
				' Aniversarios
				Dim intOptReportesAniversario As Integer = _
							objMenuProvider.CreateMenuOption(intOptReportesRecHum, _
															"Aniversarios", _
															"Aniversarios", _
															"EXE", _
															"RepRh.exe", _
															"&USR &PASS 50", _
															CLS_Image.ConvertImageToByteArray(My.Resources.Captura_Vacaciones, Imaging.ImageFormat.Jpeg), _
															" ", _
															"Espirit")
				' reporte de datos generales
				Dim intOptReporteDatosGenerales As Integer = _
								   objmenuprovider.CreateMenuOption(intOptReportesRecHum, _
																	"Datos Generales", _
																	"Datos Generales", _
																	"EXE", _
																	"REPRH.EXE", _
																	"&USR &PASS NR16", _
																	CLS_Image.ConvertImageToByteArray(My.Resources.Catalogo_Generales, Imaging.ImageFormat.Jpeg), _
																	" ", _
																	"Espirit")

				'Reporte de material Resguardo 
				Dim intOptReporteMaterialResguardo As Integer = _
							   objmenuprovider.CreateMenuOption(intOptReportesRecHum, _
																"Material Resguardo", _
																"Material Resguardo", _
																"EXE", _
																"REPRH.EXE", _
																"&USR &PASS 17A", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Material_Resguardo, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")
				'Historial de Promociones 
				Dim intOptHistPromociones As Integer = objMenuProvider.CreateMenuOption(intOptReportesRecHum, _
										   "Hist. de Promociones", _
										   "Hist. de Promociones", _
										   "EXE", _
										   "RepRh.exe", _
										   "&USR &PASS 60", _
										   CLS_Image.ConvertImageToByteArray(My.Resources.Historial_Promociones, Imaging.ImageFormat.Jpeg), _
										   " ", _
										   "Espirit")

				'Contratos
				Dim intOptMenuContratos As Integer = _
						   objMenuProvider.CreateMenuItem(intOptMenuRecHum, _
															   "Contratos", _
															   "Contratos", _
															   "Espirit")
				' Obtiene Tipos de Documentos
				Dim intOptTiposDocumQRY As Integer = objMenuProvider.CreateMenuOption(intOptMenuContratos, _
																"Tipos de Documentos", _
																"Tipos de Documentos", _
																"EXE", _
																"CAPTURAS.EXE", _
																"&USR &PASS 54", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Documentos, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")
				' Documentos Varios
				Dim intOptDocumVarios As Integer = objMenuProvider.CreateMenuOption(intOptMenuContratos, _
																"Documentos Varios", _
																"Documentos Varios", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 55", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Documentos_Varios, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")

				' Genera Contratos Word
				Dim intOptGenCont As Integer = objmenuprovider.CreateMenuOption(intOptMenuContratos, _
													"Contratos", _
													"Contratos", _
													"EXE", _
													"CAPTURAS.EXE", _
													"&USR &PASS 33A", _
													CLS_Image.ConvertImageToByteArray(My.Resources.Contratos, Imaging.ImageFormat.Jpeg), _
													" ", _
													"Espirit")

				' CONTRATOS MASIVOS
				Dim intOptContratosMasivos As Integer = objmenuprovider.CreateMenuOption(intOptMenuContratos, _
													"Contratos Masivos", _
													"Contratos Masivos", _
													"EXE", _
													"CAPTURAS.EXE", _
													"&USR &PASS 431", _
													CLS_Image.ConvertImageToByteArray(My.Resources.Contratos_Masivos, Imaging.ImageFormat.Jpeg), _
													" ", _
													"Espirit")

				' Consulta de Contratos
				Dim intOptContCons As Integer = objmenuprovider.CreateMenuOption(intOptMenuContratos, _
													"Contratos Consulta", _
													"Contratos Consulta", _
													"EXE", _
													"CAPTURAS.EXE", _
													"&USR &PASS 43", _
													CLS_Image.ConvertImageToByteArray(My.Resources.Contrato_Consulta, Imaging.ImageFormat.Jpeg), _
													" ", _
													"Espirit")

				'Nomina
				Dim intOptMenuNom As Integer = objMenuProvider.CreateMenuItem(0, _
					  "Nómina", _
					  "Nómina", _
					  "Espirit")

				'Calculo de Nomina
				Dim intOptMenuCalcNom As Integer = _
					   objMenuProvider.CreateMenuItem(intOptMenuNom, _
														  "Cálculo de Nómina", _
														  "Cálculo de Nómina", _
														  "Espirit")
				'Capturas
				Dim intOptMenuCapturas As Integer = _
				   objMenuProvider.CreateMenuItem(intOptMenuCalcNom, _
													  "Capturas", _
													  "Capturas", _
													  "Espirit")
				' Capturas por Concepto
				Dim intOptCapConceptos As Integer = objMenuProvider.CreateMenuOption(intOptMenuCapturas, _
																"Capturas x Concepto", _
																"Capturas x Cocepto", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 25", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Captura_Conceptos, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")

				' Capturas por Trabajador
				Dim intOptCapTraba As Integer = objMenuProvider.CreateMenuOption(intOptMenuCapturas, _
																"Capturas x Empleado", _
																"Capturas x Empleado", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 26", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Captura_Empleado, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")
				' Capturas de Saldos
				Dim intOptCapTraSaldo As Integer = objMenuProvider.CreateMenuOption(intOptMenuCapturas, _
																"Capturas Saldos", _
																"Capturas Saldos", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 39", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Capturas_Saldos, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")

				'Importar Datos
				Dim intOptMenuImpDatos As Integer = _
				   objMenuProvider.CreateMenuItem(intOptMenuCalcNom, _
													  "Impotar Datos", _
													  "Impotar Datos", _
													  "Espirit")
				'Carga de Percepciones y Deducciones
				Dim intOptCargaPercDeduc As Integer = objMenuProvider.CreateMenuOption(intOptMenuImpDatos, _
															   "Carga Percep/Deduc", _
															   "Carga Percep/Deduc", _
															   "EXE", _
															   "MigracionPerDeduc.exe", _
															   "&USR &PASS 01", _
															   CLS_Image.ConvertImageToByteArray(My.Resources.Carga_PercDeduc, Imaging.ImageFormat.Jpeg), _
															   " ", _
															   "Espirit")
				'Carga de Tiempo Extra  TRASPASA HORAS EXTRAS
				Dim intOptPercDeduc As Integer = objMenuProvider.CreateMenuOption(intOptMenuImpDatos, _
															   "Carga Tiempo Extra", _
															   "Carga Tiempo Extra", _
															   "EXE", _
															   "ExportaHorasExtras.exe", _
															   "&USR &PASS 01", _
															   CLS_Image.ConvertImageToByteArray(My.Resources.Carga_Tiempo_Extra, Imaging.ImageFormat.Jpeg), _
															   " ", _
															   "Espirit")
				'Interfase para Reloj Checador 
				Dim intOptInterfaseReloj As Integer = objMenuProvider.CreateMenuOption(intOptMenuImpDatos, _
															   "Interface Reloj", _
															   "Interface Reloj", _
															   "EXE", _
															   "RELOJ.exe", _
															   "&USR &PASS 33", _
															   CLS_Image.ConvertImageToByteArray(My.Resources.Interface_Reloj, Imaging.ImageFormat.Jpeg), _
															   " ", _
															   "Espirit")
				'Sueldos Netos 
				Dim intOptSueldoNetos As Integer = objMenuProvider.CreateMenuOption(intOptMenuImpDatos, _
															  "Sueldos Netos", _
															  "Sueldos Netos", _
															  "EXE", _
															  "CALCULO.exe", _
															  "&USR &PASS 59", _
															  CLS_Image.ConvertImageToByteArray(My.Resources.Sueldos_Netos, Imaging.ImageFormat.Jpeg), _
															  " ", _
															  "Espirit")

				'Conceptos a considerar al supervisor 
				Dim intOptConsceSup As Integer = objMenuProvider.CreateMenuOption(intOptMenuImpDatos, _
															  "Conceptos Supervisor", _
															  "Conceptos Supervisor", _
															  "EXE", _
															  "CALCULO.exe", _
															  "&USR &PASS 28", _
															  CLS_Image.ConvertImageToByteArray(My.Resources.Conceptos_Supervisor, Imaging.ImageFormat.Jpeg), _
															  " ", _
															  "Espirit")

				' Calculo General
				Dim intOptMenuCalGen As Integer = objMenuProvider.CreateMenuOption(intOptMenuCalcNom, _
															   "Cálculo General", _
															   "Cálculo General", _
															   "EXE", _
															   "CALCULO.exe", _
															   "&USR &PASS 51", _
															   CLS_Image.ConvertImageToByteArray(My.Resources.Calculo_General, Imaging.ImageFormat.Jpeg), _
															   " ", _
															   "Espirit")
				' Calculo Individual
				Dim intOptMenuCalIndiv As Integer = objMenuProvider.CreateMenuOption(intOptMenuCalcNom, _
															   "Cálculo Individual", _
															   "Cálculo Individual", _
															   "EXE", _
															   "CALCULO.exe", _
															   "&USR &PASS 52", _
															   CLS_Image.ConvertImageToByteArray(My.Resources.Calculo_Individual, Imaging.ImageFormat.Jpeg), _
															   " ", _
															   "Espirit")
				'Prenómina
				Dim intOptRepPrenom As Integer = objMenuProvider.CreateMenuOption(intOptMenuCalcNom, _
															   "Pre-Nómina", _
															   "Pre_Nómina", _
															   "EXE", _
															   "REPNOM.EXE", _
															   "&USR &PASS 84", _
															   CLS_Image.ConvertImageToByteArray(My.Resources.Prenomina, Imaging.ImageFormat.Jpeg), _
															   " ", _
															   "Espirit")
				'Consulta de Nomina 
				Dim intOptConsNomina As Integer = objMenuProvider.CreateMenuOption(intOptMenuCalcNom, _
															   "Consulta de Nómina", _
															   "Consulta de Nómina", _
															   "EXE", _
															   "CAPTURAS.exe", _
															   "&USR &PASS 42", _
															   CLS_Image.ConvertImageToByteArray(My.Resources.Consulta_Nomina, Imaging.ImageFormat.Jpeg), _
															   " ", _
															   "Espirit")

				'Cierre de Nomina 
				Dim intOptCieNomina As Integer = objMenuProvider.CreateMenuOption(intOptMenuCalcNom, _
															   "Cierre de Nómina", _
															   "Cierre de Nómina", _
															   "EXE", _
															   "CALCULO.exe", _
															   "&USR &PASS 03", _
															   CLS_Image.ConvertImageToByteArray(My.Resources.Cierre_Nomina, Imaging.ImageFormat.Jpeg), _
															   " ", _
															   "Espirit")
				'Cancelacion de Nomina 
				Dim intOpCanNomina As Integer = objMenuProvider.CreateMenuOption(intOptMenuCalcNom, _
															   "Cancela Nómina", _
															   "Cancela Nómina", _
															   "EXE", _
															   "CAPTURAS.exe", _
															   "&USR &PASS 08", _
															   CLS_Image.ConvertImageToByteArray(My.Resources.Cancela_Nomina, Imaging.ImageFormat.Jpeg), _
															   " ", _
															   "Espirit")

				' CONCEPTOS A NO CALCULAR 
				Dim intOptConNoCalc As Integer = objMenuProvider.CreateMenuOption(intOptMenuCalcNom, _
															   "Conceptos No Calc.", _
															   "Conceptos No Calc.", _
															   "EXE", _
															   "RepNom.exe", _
															   "&USR &PASS 88", _
															   CLS_Image.ConvertImageToByteArray(My.Resources.Conceptos_NoCalculados, Imaging.ImageFormat.Jpeg), _
															   " ", _
															   "Espirit")
				' CONCILIACION DE FALTAS Y ASISTENCIAS 
				Dim intOptConcFalAsis As Integer = objMenuProvider.CreateMenuOption(intOptMenuCalcNom, _
															   "Conciliacion F.A.", _
															   "Conciliacion F.A.", _
															   "EXE", _
															   "RepNom.exe", _
															   "&USR &PASS 94", _
															   CLS_Image.ConvertImageToByteArray(My.Resources.Tablero_Control, Imaging.ImageFormat.Jpeg), _
															   " ", _
															   "Espirit")

				' Reportes
				Dim intOptSubRepNom As Integer = _
				   objMenuProvider.CreateMenuItem(intOptMenuCalcNom, _
													  "Reportes", _
													  "Reportes", _
													  "Espirit")
				'Cifras de Control 
				Dim intOptCifCont As Integer = objMenuProvider.CreateMenuOption(intOptSubRepNom, _
													   "Cifras Control", _
													   "Cifras Control", _
													   "EXE", _
													   "REPNOM.EXE", _
													   "&USR &PASS 01", _
													   CLS_Image.ConvertImageToByteArray(My.Resources.Centro_Costo, Imaging.ImageFormat.Jpeg), _
													   " ", _
													   "Espirit")
				'Detalle de nomina 
				Dim intOptDetNomina As Integer = objMenuProvider.CreateMenuOption(intOptSubRepNom, _
													   "Detalle de Nómina", _
													   "Detalle de Nómina", _
													   "EXE", _
													   "RepNom.exe", _
													   "&USR &PASS 873", _
													   CLS_Image.ConvertImageToByteArray(My.Resources.Tablas_Impuestos, Imaging.ImageFormat.Jpeg), _
													   " ", _
													   "Espirit")
				'Recibo de nomina 
				Dim intOptRecNomina As Integer = objMenuProvider.CreateMenuOption(intOptSubRepNom, _
													   "Recibos", _
													   "Recibos", _
													   "EXE", _
													   "RepNom.exe", _
													   "&USR &PASS 86B", _
													   CLS_Image.ConvertImageToByteArray(My.Resources.Recibos, Imaging.ImageFormat.Jpeg), _
													   " ", _
													   "Espirit")
				'Mensajes en Recibos 
				Dim intOptMenCapturaMensajeRecibo As Integer = objMenuProvider.CreateMenuOption(intOptSubRepNom, _
															   "Mensajes en Recibos", _
															   "Mensajes en Recibos", _
															   "EXE", _
															   "CAPTURAS.exe", _
															   "&USR &PASS 49", _
															   CLS_Image.ConvertImageToByteArray(My.Resources.Puestos, Imaging.ImageFormat.Jpeg), _
															   " ", _
															   "Espirit")

				'Amarre de nomina 
				Dim intOptAmarre As Integer = objMenuProvider.CreateMenuOption(intOptSubRepNom, _
													   "Amarre de Nómina", _
													   "Amarre de Nómina", _
													   "EXE", _
													   "RepNom.exe", _
													   "&USR &PASS 16", _
													   CLS_Image.ConvertImageToByteArray(My.Resources.Amarre_Nomina, Imaging.ImageFormat.Jpeg), _
													   " ", _
													   "Espirit")

				'Netos a pagar 
				Dim intOptNetosPagar As Integer = objMenuProvider.CreateMenuOption(intOptSubRepNom, _
													   "Netos a Pagar", _
													   "Netos a Pagar", _
													   "EXE", _
													   "RepNom.exe", _
													   "&USR &PASS 05", _
													   CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Movimientos, Imaging.ImageFormat.Jpeg), _
													   " ", _
													   "Espirit")

				'Reporte Nomina por Concepto 
				Dim intOptPercDeducCols As Integer = objMenuProvider.CreateMenuOption(intOptSubRepNom, _
																   "Nómina por Concepto", _
																   "Nómina por Concepto", _
																   "EXE", _
																   "RepNom.exe", _
																   "&USR &PASS 09", _
																   CLS_Image.ConvertImageToByteArray(My.Resources.Nomina_Conceptos, Imaging.ImageFormat.Jpeg), _
																   " ", _
																   "Espirit")

				'EMPLEADOS NO CALCULADOS
				Dim intOptRepNoCalc As Integer = objMenuProvider.CreateMenuOption(intOptSubRepNom, _
																   "Empl. NO Calculados", _
																   "Empl. NO Calculados", _
																   "EXE", _
																   "REPNOM.EXE", _
																   "&USR &PASS 10", _
																   CLS_Image.ConvertImageToByteArray(My.Resources.Empleado_NoCalculado, Imaging.ImageFormat.Jpeg), _
																   " ", _
																   "Espirit")

				'SALDOS
				Dim intOptREporteSaldos As Integer = objMenuProvider.CreateMenuOption(intOptSubRepNom, _
						 "Saldos", _
						 "Saldos", _
						 "EXE", _
						 "REPNOM.EXE", _
						 "&USR &PASS 95", _
						 CLS_Image.ConvertImageToByteArray(My.Resources.Saldos, Imaging.ImageFormat.Jpeg), _
						 " ", _
						 "Espirit")

				'TRANSFERENCIA A BANCOS  
				Dim intOptMenuTransBancos As Integer = _
				   objMenuProvider.CreateMenuItem(intOptMenuNom, _
													  "Transferencia Bancos", _
													  "Transferencia Bancos", _
													  "Espirit")

				' This is the only option under "Transferencia Bancos", a folder under the
				' top-level "Nómina". It runs LAYOUTS.exe with code 9I. "Empl. s/ T. Salud"
				' also uses 9I, but with REPRH.exe, which again shows that a code only has
				' meaning together with its executable. The icon comes from the
				' Bancos_Integral resource, not the Bancos resource used by the catalog option
				' under Configuración > Generales.
				Dim intOptBancInt As Integer = objMenuProvider.CreateMenuOption(intOptMenuTransBancos, _
													 "Bancos Integral", _
													 "Bancos Integral", _
													 "EXE", _
													 "LAYOUTS.exe", _
													 "&USR &PASS 9I", _
													 CLS_Image.ConvertImageToByteArray(My.Resources.Bancos_Integral, Imaging.ImageFormat.Jpeg), _
													 " ", _
													 "Espirit")

				'Menú Acumulados 
				Dim intOptMenuAcum As Integer = _
				   objMenuProvider.CreateMenuItem(intOptMenuNom, _
													  "Acumulados Nómina", _
													  "Acumulados Nómina", _
													  "Espirit")

				'Consulta de los Acumulados 
				Dim intOptConNomina As Integer = objMenuProvider.CreateMenuOption(intOptMenuAcum, _
													 "Consulta Acumulados", _
													 "Consulta Acumulados", _
													 "EXE", _
													 "CAPTURAS.exe", _
													 "&USR &PASS 30", _
													 CLS_Image.ConvertImageToByteArray(My.Resources.Carga_Tiempo_Extra, Imaging.ImageFormat.Jpeg), _
													 " ", _
													 "Espirit")

				'REPORTES 
				Dim intOptSubRepAcu As Integer = _
						   objMenuProvider.CreateMenuItem(intOptMenuAcum, _
															   "Reportes", _
															   "Reportes", _
															   "Espirit")
				'ACUMULADOS POR CONCEPTO
				Dim intOptAcumulados As Integer = objMenuProvider.CreateMenuOption(intOptSubRepAcu, _
							 "Acum. por Concepto", _
							 "Acum. por Concepto", _
							 "EXE", _
							 "REPNOM.EXE", _
							 "&USR &PASS 89", _
							 CLS_Image.ConvertImageToByteArray(My.Resources.Acumulado_Concepto, Imaging.ImageFormat.Jpeg), _
							 " ", _
							 "Espirit")

				'ACUMULADOS FISCALES
				Dim intOptAcumFiscales As Integer = objMenuProvider.CreateMenuOption(intOptSubRepAcu, _
							 "Acumulado Fiscal", _
							 "Acumulado Fiscal", _
							 "EXE", _
							 "REPNOM.EXE", _
							 "&USR &PASS 90", _
							 CLS_Image.ConvertImageToByteArray(My.Resources.Acumulado_Fiscal, Imaging.ImageFormat.Jpeg), _
							 " ", _
							 "Espirit")


				'ACUMULADOS POR TRABAJADOR
				Dim intOptRepAcumTrab As Integer = objMenuProvider.CreateMenuOption(intOptSubRepAcu, _
										   "Acum x Trabajador", _
										   "Acum x Trabajador", _
										   "EXE", _
										   "RepNom.exe", _
										   "&USR &PASS 97", _
										   CLS_Image.ConvertImageToByteArray(My.Resources.Acumulado_Trabajador, Imaging.ImageFormat.Jpeg), _
										   " ", _
										   "Espirit")

				'ACUMULADOS GENERALES POR TRABAJADOR
				Dim intOptAcumGrales As Integer = objMenuProvider.CreateMenuOption(intOptSubRepAcu, _
						"Acum. General", _
						"Acum. General", _
						"EXE", _
						"RepNom.exe", _
						"&USR &PASS 98", _
						CLS_Image.ConvertImageToByteArray(My.Resources.Acumulado_General, Imaging.ImageFormat.Jpeg), _
						" ", _
						"Espirit")
				'Conciliar Acumulados 
				Dim intOptConcAcum As Integer = objMenuProvider.CreateMenuOption(intOptMenuAcum, _
									   "Concilia Acumulados", _
									   "Concilia Acumulados", _
									   "EXE", _
									   "RepNom.exe", _
									   "&USR &PASS 96", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Concilia_Acumulados, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")
				'Finiquitos 
				Dim intOptMenuFiniquitos As Integer = _
								   objMenuProvider.CreateMenuItem(intOptMenuNom, _
																  "Finiquitos", _
																  "Finiquitos", _
																  "Espirit")

				'Catalogo de finiquitos 
				Dim intOptMenuCatalFin As Integer = _
								   objMenuProvider.CreateMenuItem(intOptMenuFiniquitos, _
																  "Catalogo Finiquitos", _
																  "Catalogo Finiquitos", _
																  "Espirit")
				'Tipos de Finiquito 
				Dim intOptTipFin As Integer = objMenuProvider.CreateMenuOption(intOptMenuCatalFin, _
									   "Tipos de Finiquito", _
									   "Tipos de Finiquito", _
									   "EXE", _
									   "FINIQUITOS.exe", _
									   "&USR &PASS 00", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Finiquitos, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")

				'Causas de separación 
				Dim intOptCausFin As Integer = objMenuProvider.CreateMenuOption(intOptMenuCatalFin, _
								   "Causas Separación", _
								   "Causas Separación", _
								   "EXE", _
								   "FINIQUITOS.exe", _
								   "&USR &PASS 01", _
								   CLS_Image.ConvertImageToByteArray(My.Resources.Causas_Finiquitos, Imaging.ImageFormat.Jpeg), _
								   " ", _
								   "Espirit")

				'Procesos 
				Dim intMenuProcFin As Integer = _
								   objMenuProvider.CreateMenuItem(intOptMenuFiniquitos, _
																  "Procesos Finiquitos", _
																  "Procesos Finiquitos", _
																  "Espirit")

				'Calculo de Finiquitos
				Dim intOptCalcFin As Integer = objMenuProvider.CreateMenuOption(intMenuProcFin, _
									   "Cálculo de Finiquito", _
									   "Cálculo de Finiquito", _
									   "EXE", _
									   "FINIQUITOS.exe", _
									   "&USR &PASS 02", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Calculo_Finiquito, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")

				' Cierre de Finiquitos 
				Dim intOptCierreFin As Integer = objMenuProvider.CreateMenuOption(intMenuProcFin, _
								   "Cierre de Finiquito", _
								   "Cierre de Finiquito", _
								   "EXE", _
								   "FINIQUITOS.exe", _
								   "&USR &PASS 04", _
								   CLS_Image.ConvertImageToByteArray(My.Resources.Cierre_Finiquito, Imaging.ImageFormat.Jpeg), _
								   " ", _
								   "Espirit")

				'Finiquitos Masivos
				Dim intOptFinMasivos As Integer = objMenuProvider.CreateMenuOption(intMenuProcFin, _
												   "Finiquitos Masivos", _
												   "Finiquitos Masivos", _
												   "EXE", _
												   "FINIQUITOS.exe", _
												   "&USR &PASS 65", _
												   CLS_Image.ConvertImageToByteArray(My.Resources.Empleados_st_Salud, Imaging.ImageFormat.Jpeg), _
												   " ", _
												   "Espirit")

				'Consulta de Finiquitos Historicos 
				Dim intConsFinHis As Integer = _
								   objMenuProvider.CreateMenuItem(intOptMenuFiniquitos, _
																	"Consulta Histórico", _
																	"Consulta Histórico", _
																	"Espirit")
				' The folder "Consulta Histórico" holds only this option, so removing it
				' leaves an empty folder. FINIQUITOS.exe is launched with codes 00, 01, 02,
				' 03, 04 and 65 across the Finiquitos branch. When adding another
				' FINIQUITOS.exe entry, check that list so as not to reuse a code that already
				' opens a different screen.
				Dim intConsFin As Integer = objMenuProvider.CreateMenuOption(intConsFinHis, _
					   "Consulta Finiquito", _
					   "Consulta Finiquito", _
					   "EXE", _
					   "FINIQUITOS.exe", _
					   "&USR &PASS 03", _
					   CLS_Image.ConvertImageToByteArray(My.Resources.Consulta_Finiquito, Imaging.ImageFormat.Jpeg), _
					   " ", _
					   "Espirit")

				' Reportes 
				Dim intMenKRepFIn As Integer = _
								objMenuProvider.CreateMenuItem(intOptMenuFiniquitos, _
																   "Reportes", _
																   "Reportes", _
																   "Espirit")
				'Netos por Finiquitos 
				Dim intOptNetosFin As Integer = objMenuProvider.CreateMenuOption(intMenKRepFIn, _
						"Netos Finiquitos", _
						"Netos Finiquitos", _
						"EXE", _
						"Repnom.exe", _
						"&USR &PASS 05A", _
						CLS_Image.ConvertImageToByteArray(My.Resources.Prenomina, Imaging.ImageFormat.Jpeg), _
						" ", _
						"Espirit")
				'Nomina de Finiquitos
				Dim intOptNominFiniquitso As Integer = objMenuProvider.CreateMenuOption(intMenKRepFIn, _
						"Nómina Finiquitos", _
						"Nómina Finiquitos", _
						"EXE", _
						"RepNom.exe", _
						"&USR &PASS 874", _
						CLS_Image.ConvertImageToByteArray(My.Resources.Nomina_Finiquitos, Imaging.ImageFormat.Jpeg), _
						" ", _
						"Espirit")

				'REPORTE DE NOMINA POR CONCEPTOS 
				Dim intOptNomCOnFin As Integer = objMenuProvider.CreateMenuOption(intMenKRepFIn, _
					   "Nómina por Conceptos", _
					   "Nómina por Conceptos", _
					   "EXE", _
					   "REPNOM.EXE", _
					   "&USR &PASS 9Z", _
					   CLS_Image.ConvertImageToByteArray(My.Resources.Nomina_Conceptos1, Imaging.ImageFormat.Jpeg), _
					   " ", _
					   "Espirit")

				' MENU DE PTU 
				Dim intOpsubProfitSharing As Integer = _
								objMenuProvider.CreateMenuItem(intOptMenuNom, _
										"PTU", _
										"PTU", _
										"Espirit")
				' calculo de PTU 
				Dim intOpCalParticipacUtil As Integer = objMenuProvider.CreateMenuOption(intOpsubProfitSharing, _
								   "Cáculo de PTU", _
								   "Cálculo de PTU", _
								   "EXE", _
								   "PTU.exe", _
								   "&USR &PASS 10", _
								   CLS_Image.ConvertImageToByteArray(My.Resources.Calculo_PTU, Imaging.ImageFormat.Jpeg), _
								   " ", _
								   "Espirit")
				'Reporte PTU 
				Dim intOptRepPart As Integer = objMenuProvider.CreateMenuOption(intOpsubProfitSharing, _
								   "Reporte de PTU", _
								   "Reporte de PTU", _
								   "EXE", _
								   "PTU.exe", _
								   "&USR &PASS 30", _
								   CLS_Image.ConvertImageToByteArray(My.Resources.Reporte_PTU, Imaging.ImageFormat.Jpeg), _
								   " ", _
								   "Espirit")

				'Aguinaldo
				Dim intOpAuinaldo As Integer = objMenuProvider.CreateMenuItem(intOptMenuNom, _
											"Aguinaldo", _
											"Aguinaldo", _
											"Espirit")
				'Calculo de Aguinaldo 
				Dim intOptCaulAuinal As Integer = objMenuProvider.CreateMenuOption(intOpAuinaldo, _
							"Cálculo de Aguinaldo", _
							"Cálculo de Aguinaldo", _
							"EXE", _
							"AGUINALDO.exe", _
							"&USR &PASS 10", _
							CLS_Image.ConvertImageToByteArray(My.Resources.Calculo_Aguinaldo, Imaging.ImageFormat.Jpeg), _
							" ", _
							"Espirit")

				'REPARTO DE AGUINALDO 
				Dim intOptRepAuina As Integer = objMenuProvider.CreateMenuOption(intOpAuinaldo, _
							"Desglosa Aguinaldo", _
							"Desglosa Aguinaldo", _
							"EXE", _
							"AGUINALDO.exe", _
							"&USR &PASS 30", _
							CLS_Image.ConvertImageToByteArray(My.Resources.Reporte_Aguinaldo, Imaging.ImageFormat.Jpeg), _
							" ", _
							"Espirit")
				'Procesos Anuales 
				Dim intOpprocessYear As Integer = objMenuProvider.CreateMenuItem(intOptMenuNom, _
								"Procesos Anuales", _
								"Procesos Anuales", _
								"Espirit")
				'AJUSTE ANUAL ISR 
				Dim intAjustAnuual As Integer = objMenuProvider.CreateMenuOption(intOpprocessYear, _
									"Ajuste Anual de ISR", _
									"Ajuste Anual de ISR", _
									"EXE", _
									"CALCULO.EXE", _
									"&USR &PASS 61", _
									CLS_Image.ConvertImageToByteArray(My.Resources.Tablas_Impuestos, Imaging.ImageFormat.Jpeg), _
									" ", _
									"Espirit")
				'DECLARACION ANUAL DE IMPUESTOS
				Dim intOptDEMAnual As Integer = objMenuProvider.CreateMenuOption(intOpprocessYear, _
									"Declaracion Anual", _
									"Declaracion Anual", _
									"EXE", _
									"DEM.exe", _
									"&USR &PASS 95", _
									CLS_Image.ConvertImageToByteArray(My.Resources.Asignar_Supervisor, Imaging.ImageFormat.Jpeg), _
									" ", _
									"Espirit")

				'NOMI EXCEL 
				Dim intOptNomiExcel As Integer = objMenuProvider.CreateMenuOption(intOptMenuNom, _
					   "Nomiexcel", _
					   "Nomiexcel", _
					   "EXE", _
					   "RepNom.exe", _
					   "&USR &PASS 9W", _
					   CLS_Image.ConvertImageToByteArray(My.Resources.Nomiexel, Imaging.ImageFormat.Jpeg), _
					   " ", _
					   "Espirit")

				'Indicadores de Nominas
				Dim intOptMenInd As Integer = objMenuProvider.CreateMenuItem(intOptMenuNom, _
					  "Indicadores", _
					  "Indicadores", _
					  "Espirit")
				'Concentrado de Nómina 
				Dim intOptConcentradoNomina As Integer = objMenuProvider.CreateMenuOption(intOptMenInd, _
						   "Concentrado Nómina", _
						   "Concentrado Nómina", _
						   "EXE", _
						   "REPNOM.EXE", _
						   "&USR &PASS NR11", _
						   CLS_Image.ConvertImageToByteArray(My.Resources.Concentrado_Nomina, Imaging.ImageFormat.Jpeg), _
						   " ", _
						   "Espirit")
				'REPORTE DE PROYECCIONES DE GASTOS 
				Dim intOptGastosPerson As Integer = objMenuProvider.CreateMenuOption(intOptMenInd, _
						   "Gastos de Personal", _
						   "Gastos de Personal", _
						   "EXE", _
						   "REPORTES.exe", _
						   "&USR &PASS 8Z1", _
						   CLS_Image.ConvertImageToByteArray(My.Resources.Capturas_Saldos, Imaging.ImageFormat.Jpeg), _
						   " ", _
						   "Espirit")

				'REPORTE AUSENTISMOS EN COLUMNAS EMPLEADO/PERIODO 
				Dim intOptRepAus As Integer = objMenuProvider.CreateMenuOption(intOptMenInd, _
					   "Ausentismos Columnas", _
					   "Ausentismos Columnas", _
					   "EXE", _
					   "REPRH.EXE", _
					   "&USR &PASS NR12", _
					   CLS_Image.ConvertImageToByteArray(My.Resources.Acumulado_Trabajador, Imaging.ImageFormat.Jpeg), _
					   " ", _
					   "Espirit")


				'Fiscales 
				Dim intOptMenFisc As Integer = objMenuProvider.CreateMenuItem(intOptMenuNom, _
								"Fiscales", _
								"Fiscales", _
								"Espirit")

				'Timbrado de Recibos 
				Dim intOptTimbreRecibos As Integer = objMenuProvider.CreateMenuOption(intOptMenFisc, _
												   "Timbrado Recibos", _
												   "Timbrado Recibos", _
												   "EXE", _
												   "RepNom.exe", _
												   "&USR &PASS 99", _
												   CLS_Image.ConvertImageToByteArray(My.Resources.Instituciones, Imaging.ImageFormat.Jpeg), _
												   " ", _
												   "Espirit")

				'Sincronizacion de UUID 
				Dim intOpcUUID As Integer = objMenuProvider.CreateMenuOption(intOptMenFisc, _
												   "Sincronizar UUID", _
												   "Sincronizar UUID", _
												   "EXE", _
												   "RepNom.exe", _
												   "&USR &PASS 995", _
												   CLS_Image.ConvertImageToByteArray(My.Resources.Sincronizar_Lectores, Imaging.ImageFormat.Jpeg), _
												   " ", _
												   "Espirit")

				'Poliza Electronica
				Dim intOptPolElect As Integer = objMenuProvider.CreateMenuOption(intOptMenFisc, _
												   "Poliza Electronica", _
												   "Poliza Electronica", _
												   "EXE", _
												   "Contabilidad.exe", _
												   "&USR &PASS 93", _
												   CLS_Image.ConvertImageToByteArray(My.Resources.Poliza_Contable, Imaging.ImageFormat.Jpeg), _
												   " ", _
												   "Espirit")


				'Resumen anual 
				Dim intOpRepAnual As Integer = objMenuProvider.CreateMenuOption(intOptMenFisc, _
					 "Resumen Anual", _
					 "Resumen Anual", _
					 "EXE", _
					 "RepNom.exe", _
					 "&USR &PASS 997", _
					 CLS_Image.ConvertImageToByteArray(My.Resources.Tablas_Impuestos, Imaging.ImageFormat.Jpeg), _
					 " ", _
					 "Espirit")

				'Contabilidad
				Dim intOptMenuConta As Integer = objMenuProvider.CreateMenuItem(0, _
															   "Contabilidad", _
															   "Contabilidad", _
															   "Espirit")
				'Interface Contable 
				Dim intOptMenuInterfConta As Integer = objMenuProvider.CreateMenuItem(intOptMenuConta, _
															   "Interfase Contable", _
															   "Interfase Contable", _
															   "Espirit")

				' The option has the same text as its parent folder "Interfase Contable",
				' which hangs from the top-level "Contabilidad". A lookup of menu entries by
				' text alone would find both. The executable is written "CONTABILIDAD.exe"
				' here and "Contabilidad.exe" for "Poliza Electronica", which uses code 93. It
				' is one file to Windows but two different strings.
				Dim intOptContab As Integer = objMenuProvider.CreateMenuOption(intOptMenuInterfConta, _
													   "Interfase Contable", _
													   "Interfase Contable", _
													   "EXE", _
													   "CONTABILIDAD.exe", _
													   "&USR &PASS 90", _
													   CLS_Image.ConvertImageToByteArray(My.Resources.Poliza_Contable, Imaging.ImageFormat.Jpeg), _
													   " ", _
													   "Espirit")

				'Seguro Social 
				Dim intOptSegSoc As Integer = _
						   objMenuProvider.CreateMenuItem(0, _
															   "Seguro Social", _
															   "Seguro Social", _
															   "Espirit")
				'Variables 
				Dim intOptMenuVariables As Integer = _
						   objMenuProvider.CreateMenuItem(intOptSegSoc, _
															   "Variables", _
															   "Variables", _
															   "Espirit")
				'Cálculo de Variables 
				Dim intOptCalVariables As Integer = objMenuProvider.CreateMenuOption(intOptMenuVariables, _
									   "Cálculo de Variables", _
									   "Cálculo de Variables", _
									   "EXE", _
									   "VARIABILIDAD.exe", _
									   "&USR &PASS 41", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Calculo_Variables, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")
				' Kardex de Variabilidad 
				Dim intOptKardexVariab As Integer = objMenuProvider.CreateMenuOption(intOptMenuVariables, _
									  "Kardex Variabilidad", _
									  "Kardex Variabilidad", _
									  "EXE", _
									  "VARIABILIDAD.exe", _
									  "&USR &PASS 40", _
									  CLS_Image.ConvertImageToByteArray(My.Resources.Kardex_Variables, Imaging.ImageFormat.Jpeg), _
									  " ", _
									  "Espirit")
				'CONSULTA DE VARIABILIDAD
				Dim intOptConsVariab As Integer = objMenuProvider.CreateMenuOption(intOptMenuVariables, _
									  "Consulta Variabilidad", _
									  "Consulta Variabilidad", _
									  "EXE", _
									  "VARIABILIDAD.exe", _
									  "&USR &PASS 44", _
									  CLS_Image.ConvertImageToByteArray(My.Resources.Consulta_Variables, Imaging.ImageFormat.Jpeg), _
									  " ", _
									  "Espirit")

				'DESAFECTAR 
				Dim intOptDesVAriab As Integer = objMenuProvider.CreateMenuOption(intOptMenuVariables, _
									 "Desafectar", _
									 "Desafectar", _
									 "EXE", _
									 "VARIABILIDAD.exe", _
									 "&USR &PASS 52", _
									 CLS_Image.ConvertImageToByteArray(My.Resources.Desafectar_Variables, Imaging.ImageFormat.Jpeg), _
									 " ", _
									 "Espirit")
				' LIQUIDACION IMSS 

				Dim intOptLiquidIMSS As Integer = _
				   objMenuProvider.CreateMenuItem(intOptSegSoc, _
											   "Liquidación IMSS", _
											   "Liquidación IMSS", _
											   "Espirit")

				' This is the first of three options under "Liquidación IMSS", which hangs
				' from the top-level "Seguro Social". That top-level folder is a different
				' entry from the "Seguro Social" folder under Configuración (intOptSegSoc2),
				' even though both have the same text. Keep intOptSegSoc and intOptSegSoc2
				' apart when moving blocks. VARIABILIDAD.exe with code 45 is used only here.
				Dim intOptLiqMen As Integer = objMenuProvider.CreateMenuOption(intOptLiquidIMSS, _
									   "Liq. Mensual", _
									   "Liq. Mensual", _
									   "EXE", _
									   "VARIABILIDAD.exe", _
									   "&USR &PASS 45", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Liq_Mensual, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")
				' This option uses the same executable and parent as the one above, with code
				' 47. Within VARIABILIDAD.exe, codes 40, 41, 44, 45, 47, 50, 52 and 53 are all
				' in use across this tree. Code 52 appears twice: for "Desafectar" and for
				' "Borrado de Aumento".
				Dim intOptLiqBim As Integer = objMenuProvider.CreateMenuOption(intOptLiquidIMSS, _
									   "Liq. Bimestral", _
									   "Liq. Bimestral", _
									   "EXE", _
									   "VARIABILIDAD.exe", _
									   "&USR &PASS 47", _
									   CLS_Image.ConvertImageToByteArray(My.Resources.Liq_Bimestral, Imaging.ImageFormat.Jpeg), _
									   " ", _
									   "Espirit")
				' This option uses VARIABILIDAD.exe code 53 and is the last child of
				' "Liquidación IMSS". Code 53 is also used with CAPTURAS.exe for "Tipos de
				' Integracion", a different target because the executable differs.
				Dim intOptRepAcred As Integer = objMenuProvider.CreateMenuOption(intOptLiquidIMSS, _
									  "Reporte Acreditados", _
									  "Reporte Acreditados", _
									  "EXE", _
									  "VARIABILIDAD.exe", _
									  "&USR &PASS 53", _
									  CLS_Image.ConvertImageToByteArray(My.Resources.Reporte_Acreditados, Imaging.ImageFormat.Jpeg), _
									  " ", _
									  "Espirit")


				'Transf. de Archivos 
				Dim intOptTransfArchSegSoc As Integer = _
						   objMenuProvider.CreateMenuItem(intOptSegSoc, _
															   "Transf. de Archivos", _
															   "Transf. de Archivos", _
															   "Espirit")
				'SUA 
				Dim intOptTransfArchIMSS As Integer = _
						   objMenuProvider.CreateMenuItem(intOptTransfArchSegSoc, _
															   "SUA", _
															   "SUA", _
															   "Espirit")

				'Reporte de Alta de Trabajador 
				Dim intOptAltaTrabSegSoc As Integer = objMenuProvider.CreateMenuOption(intOptTransfArchIMSS, _
						 "Alta de Trabajadores", _
						 "Alta de Trabajadores", _
						 "EXE", _
						 "LAYOUTS.exe", _
						 "&USR &PASS 84", _
						 CLS_Image.ConvertImageToByteArray(My.Resources.Alta_Trabajadores, Imaging.ImageFormat.Jpeg), _
						 " ", _
						 "Espirit")
				'Reporte de Movimientos 
				Dim intOptMovTrab As Integer = objMenuProvider.CreateMenuOption(intOptTransfArchIMSS, _
					 "Movimientos", _
					 "Movimientos", _
					 "EXE", _
					 "LAYOUTS.exe", _
					 "&USR &PASS 85", _
					 CLS_Image.ConvertImageToByteArray(My.Resources.Movimientos_Trabajadores, Imaging.ImageFormat.Jpeg), _
					 " ", _
					 "Espirit")
				'Reporte de Incapacidades 
				Dim intRepIncaTrab As Integer = objMenuProvider.CreateMenuOption(intOptTransfArchIMSS, _
						"Incapacidades", _
						"Incapacidades", _
						"EXE", _
						"LAYOUTS.exe", _
						"&USR &PASS 86", _
						CLS_Image.ConvertImageToByteArray(My.Resources.Incapacidades_Trabajadores, Imaging.ImageFormat.Jpeg), _
						" ", _
						"Espirit")
				'Reporte de Ausentismos 
				Dim intRepAusTrab As Integer = objMenuProvider.CreateMenuOption(intOptTransfArchIMSS, _
							"Ausentismos", _
							"Ausentismos", _
							"EXE", _
							"LAYOUTS.exe", _
							"&USR &PASS 87", _
							CLS_Image.ConvertImageToByteArray(My.Resources.Ausentismos_Trabajadores, Imaging.ImageFormat.Jpeg), _
							" ", _
							"Espirit")

				'Conciliacion IDSE
				Dim intOptConciIDSE As Integer = objMenuProvider.CreateMenuOption(intOptSegSoc, _
						 "Concilia IDSE", _
						 "Concilia IDSE", _
						 "EXE", _
						 "LAYOUTS.exe", _
						 "&USR &PASS 9J", _
						 CLS_Image.ConvertImageToByteArray(My.Resources.Conciliacion_IDSE, Imaging.ImageFormat.Jpeg), _
						 " ", _
						 "Espirit")

				'Utilerias 
				Dim intOpUtlerias As Integer = _
						   objMenuProvider.CreateMenuItem(0, _
															   "Utilerías", _
															   "Utilerías", _
															   "Espirit")
				' Empleados 
				Dim intOptEmp As Integer = _
						   objMenuProvider.CreateMenuItem(intOpUtlerias, _
															   "Empleados", _
															   "Empleados", _
															   "Espirit")
				'Borrado Fisico 
				Dim intOptBorFis As Integer = objMenuProvider.CreateMenuOption(intOptEmp, _
													   "Borrado Físico", _
													   "Borrado Físico", _
													   "EXE", _
													   "CAPTURAS.exe", _
													   "&USR &PASS P20", _
													   CLS_Image.ConvertImageToByteArray(My.Resources.Ausentismos_Trabajadores, Imaging.ImageFormat.Jpeg), _
													   " ", _
													   "Espirit")
				'DESBLOQUEO_TRABAJADOR

				Dim intOptDesblocTraba As Integer = objMenuProvider.CreateMenuOption(intOptEmp, _
					  "Desbloqueo Trabajador", _
					  "Desbloqueo Trabajador", _
					  "EXE", _
					  "CAPTURAS.exe", _
					  "&USR &PASS 22", _
					  CLS_Image.ConvertImageToByteArray(My.Resources.Ausentismos_Trabajadores, Imaging.ImageFormat.Jpeg), _
					  " ", _
					  "Espirit")

				' DESACUMULA
				Dim intOptDesacum As Integer = objMenuProvider.CreateMenuOption(intOptEmp, _
												"Desacumula", _
												"Desacumula", _
												"EXE", _
												"CALCULO.exe", _
												"&USR &PASS DESACUMULA", _
												CLS_Image.ConvertImageToByteArray(My.Resources.Poliza_Contable, Imaging.ImageFormat.Jpeg), _
												" ", _
												"Espirit")
				'ACUMULA 
				Dim intOptAcumula As Integer = objMenuProvider.CreateMenuOption(intOptEmp, _
												"Acumula", _
												"Acumula", _
												"EXE", _
												"CALCULO.exe", _
												"&USR &PASS REVERSA2", _
												CLS_Image.ConvertImageToByteArray(My.Resources.Acumula, Imaging.ImageFormat.Jpeg), _
												" ", _
												"Espirit")
				' Movimientos Masivos
				Dim intOptMovMasivos As Integer = objMenuProvider.CreateMenuOption(intOptEmp, _
								"Movimientos Masivos", _
								"Movimientos Masivos", _
								"EXE", _
								"CAPTURAS.exe", _
								"&USR &PASS 65", _
								CLS_Image.ConvertImageToByteArray(My.Resources.Movimientos_Masivos, Imaging.ImageFormat.Jpeg), _
								" ", _
								"Espirit")

				'Traspaso entre Empresas 
				Dim intOptTraspDatos As Integer = objMenuProvider.CreateMenuOption(intOptEmp, _
													 "Traspaso Entre Empresas", _
													 "Traspaso Entre Empresas", _
													 "EXE", _
													 "CAPTURAS.exe", _
													 "&USR &PASS 65", _
													 CLS_Image.ConvertImageToByteArray(My.Resources.Movimientos_Masivos, Imaging.ImageFormat.Jpeg), _
													 " ", _
													 "Espirit")

				'Reloj Checador 
				Dim intOpReloj As Integer = _
						   objMenuProvider.CreateMenuItem(intOpUtlerias, _
															   "Reloj Checador", _
															   "Reloj Checador", _
															   "Espirit")
				'Limpia TBCHECA
				Dim intOptLiampTB As Integer = objMenuProvider.CreateMenuOption(intOpReloj, _
					   "Limpia TBCHECA", _
					   "Limpia TBCHECA", _
					   "EXE", _
					   "RELOJ.exe", _
					   "&USR &PASS 40", _
					   CLS_Image.ConvertImageToByteArray(My.Resources.Limpia_Tbcheca, Imaging.ImageFormat.Jpeg), _
					   " ", _
					   "Espirit")

				'Administrador 
				Dim intOptAdmReloj As Integer = objMenuProvider.CreateMenuOption(intOpReloj, _
					   "Administrador de LECTORES", _
					   "Administrador de LECTORES", _
					   "EXE", _
					   "C:\Program Files\Att2008\att.exe", _
					   "", _
					   CLS_Image.ConvertImageToByteArray(My.Resources.Administrador_Lectores, Imaging.ImageFormat.Jpeg), _
					   " ", _
					   "Espirit")
				'Registros Historicos 
				Dim intOptRegHis As Integer = objMenuProvider.CreateMenuOption(intOpReloj, _
					   "Registros Historicos", _
					   "Registros Historicos", _
					   "EXE", _
					   "RelojNX.exe", _
					   "&USR &PASS 13", _
					   CLS_Image.ConvertImageToByteArray(My.Resources.Registros_Historicos, Imaging.ImageFormat.Jpeg), _
					   " ", _
					   "Espirit")

				'Respaldos 
				Dim intOptMenuRes As Integer = _
						   objMenuProvider.CreateMenuItem(intOpUtlerias, _
															   "Respaldos", _
															   "Respaldos", _
															   "Espirit")

				'Respaldos
				Dim intOptRes As Integer = objMenuProvider.CreateMenuOption(intOptMenuRes, _
													   "Respaldo", _
													   "Respaldo", _
													   "EXE", _
													   "RESPALDO.exe", _
													   "&USR &PASS 30", _
													   CLS_Image.ConvertImageToByteArray(My.Resources.Respaldos, Imaging.ImageFormat.Jpeg), _
													   " ", _
													   "Espirit")

				'Bitacoras
				Dim intOptBit As Integer = objMenuProvider.CreateMenuOption(intOptMenuRes, _
												   "Bitacora", _
												   "Bitacora", _
												   "EXE", _
												   "RESPALDO.exe", _
												   "&USR &PASS 20", _
												   CLS_Image.ConvertImageToByteArray(My.Resources.Acumulado_General, Imaging.ImageFormat.Jpeg), _
												   " ", _
												   "Espirit")

				'Generales
				Dim intOptMenuGr As Integer = _
						   objMenuProvider.CreateMenuItem(intOpUtlerias, _
															   "Generales", _
															   "Generales", _
															   "Espirit")

				' This is the first of five options under the "Generales" folder of Utilerías.
				' That folder is a different entry from "Generales" under Configuración
				' (intOptMenuGener) and from "Generales" under Control Presencia
				' (intOptMenuGeneralC). Each has its own variable, and the parent passed here
				' must be intOptMenuGr. This option runs CAPTURAS.exe with code P21.
				Dim intOptGener As Integer = objMenuProvider.CreateMenuOption(intOptMenuGr, _
																"Habilita Sesiones", _
																"Habilita Sesiones", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS P21", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Habilita_Sesiones, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")
				' The display text here is "Menú opciones" and the second text is "Menú
				' Opciones". The two text arguments are passed separately, so each can be
				' given its own wording. REPSUPERVISOR.exe codes run PRO01 here and PRO02 to
				' PRO04 under the Supervisores folder of Control Presencia. A new code for
				' this executable should not collide with those.
				Dim intOptMenuOpc As Integer = objMenuProvider.CreateMenuOption(intOptMenuGr, _
																"Menú opciones", _
																"Menú Opciones", _
																"EXE", _
																"REPSUPERVISOR.exe", _
																"&USR &PASS PRO01", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Menu_Opciones, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")
				' This option runs RepRh.exe with code 70. "Bancos" under Configuración also
				' uses code 70, but with CAPTURAS.exe, so the two do not share a target.
				Dim intOptImporCat As Integer = objMenuProvider.CreateMenuOption(intOptMenuGr, _
																"Importar Catalogos", _
																"Importar Catalogos", _
																"EXE", _
																"RepRh.exe", _
																"&USR &PASS 70", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Importar_Catalogos, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")
				' The executable and argument string here, CAPTURAS.exe with "&USR &PASS P21",
				' are the same as for "Habilita Sesiones" above. Only the texts and icon tell
				' these two options apart.
				Dim intOptDesbloqUsuarios As Integer = objMenuProvider.CreateMenuOption(intOptMenuGr, _
																"Desbloquear USUARIO", _
																"Desbloquear Usuario", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS P21", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Desbloquear_Usuario, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")

				' This is the last child of the Utilerías "Generales" folder. It runs
				' CAPTURAS.exe with code 83. No other CAPTURAS.exe option in this tree uses
				' 83.
				Dim intOptBitacOperacio As Integer = objMenuProvider.CreateMenuOption(intOptMenuGr, _
																"Bitacora Operacion", _
																"Bitacora Operacion", _
																"EXE", _
																"CAPTURAS.exe", _
																"&USR &PASS 83", _
																CLS_Image.ConvertImageToByteArray(My.Resources.Bitacora_Operacion, Imaging.ImageFormat.Jpeg), _
																" ", _
																"Espirit")
				'AUDITORIAS 
				Dim intOptMenuAud As Integer = _
							objMenuProvider.CreateMenuItem(0, _
														   "Auditoria", _
														   "Auditoria", _
														   "Espirit")
				' This is the first of two options under the top-level "Auditoria" folder.
				' Both run REPORTES.exe, with codes 7Q and 7R. REPORTES.exe is also used by
				' "Gastos de Personal" under Nómina > Indicadores, with code 8Z1. REPORTES.exe
				' is a different file name from REPRH.exe and REPNOM.EXE, so it is not a
				' spelling variant of either.
				Dim intoptAud As Integer = objMenuProvider.CreateMenuOption(intOptMenuAud, _
							   "Reporte Auditoria", _
							   "Reporte Auditoria", _
							   "EXE", _
							   "REPORTES.exe", _
							   "&USR &PASS 7Q", _
							   CLS_Image.ConvertImageToByteArray(My.Resources.Reporte_Auditoria, Imaging.ImageFormat.Jpeg), _
							   " ", _
							   "Espirit")
				'MOVIMIENTO POR AUSENTISMO 
				Dim intopAudMovs As Integer = objMenuProvider.CreateMenuOption(intOptMenuAud, _
							  "Movtos. y Ausen.", _
							  "Movtos. y Ausen.", _
							  "EXE", _
							  "REPORTES.exe", _
							  "&USR &PASS 7R", _
							  CLS_Image.ConvertImageToByteArray(My.Resources.Movs_Ausen, Imaging.ImageFormat.Jpeg), _
							  " ", _
							  "Espirit")


				'MODULO DE COSTEO 
				Dim intOptModCosteo As Integer = _
							   objMenuProvider.CreateMenuItem(0, _
															  "Modulo Costeo", _
															  "Modulo Costeo", _
															  "Espirit")
				' This is the only option under the top-level "Modulo Costeo" folder. It runs
				' RepNom.exe with code 92. DEM.exe also uses 92 for "Secciones" under
				' Informativas DEM, but with a different executable, so the targets differ.
				Dim ItemModCosteoNomi As Integer = objMenuProvider.CreateMenuOption(intOptModCosteo, _
						"Costeo de Nomina", _
						"Costeo de Nomina", _
						"EXE", _
						"RepNom.exe", _
						"&USR &PASS 92", _
						CLS_Image.ConvertImageToByteArray(My.Resources.Modulo_Costeo, Imaging.ImageFormat.Jpeg), _
						" ", _
						"Espirit")

				'SATELITES 
				Dim intOptSateli As Integer = _
								   objMenuProvider.CreateMenuItem(0, _
																	  "Satelites", _
																	  "Satelites", _
																	  "Espirit")
				' SATELITES CATALOGO 
				Dim ItemSateliteCatalo As Integer = objMenuProvider.CreateMenuOption(intOptSateli, _
					   "Catalogo", _
					   "Catalogo de Satelites", _
					   "EXE", _
					   "CAPTURAS.exe", _
					   "&USR &PASS 90", _
					   CLS_Image.ConvertImageToByteArray(My.Resources.Satelites, Imaging.ImageFormat.Jpeg), _
					   " ", _
					   "Espirit")

			End If

		Catch ex As Exception
			' The prefix is fixed text, not built from the method's real name, so a log search
			' on "VerifyEspiritMenu" will not find it. Example: if ex.Message is "Timeout
			' expired", msg is "CLS_ChkEspirit.VerifyInventMenu: Timeout expired".
			Dim msg As String = String.Format("CLS_ChkEspirit.VerifyInventMenu: {0}", ex.Message)
			' This writes to standard output. A Windows Forms process has no console unless
			' one is attached, so the text is usually not seen there.
			Console.WriteLine(msg)
			' Callers always receive a plain Exception carrying only this text. The original
			' exception is not attached as InnerException, so its type and stack trace are
			' lost. A caller's Catch for a specific type, such as a data-access exception,
			' will not match.
			Throw New Exception(msg)
		End Try

	End Sub

#End Region

End Class
