/*
 * Makes sure two basic reports exist in the report catalogue: one over kiosk invoices and one over
 * tickets. CreateKioskoReports runs SaveBasicReport and then SaveBasicTicketReport. Each one looks
 * up its report by name through CLS_ReportBAL. Only when the report is missing does it build a
 * CLS_ReportInfo from the SQL text that CLS_BasicReportsDAO returns, add two date questions and
 * save it. Calling it again makes no change to reports that are already stored, because the lookup
 * by name skips the save.
 */
using System;
using System.Collections.Generic;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects;
using LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer;

namespace LORVAVEX.MINETRA.Satelites.KioskoCore.BusinessLayer
{
    class CLS_BasicReportsBAL
    {
        /// <summary>
        /// An exception from either save is written to the console and rethrown as a new Exception
        /// whose message starts with this method's name. If the invoice report fails, the ticket
        /// report is not attempted.
        /// </summary>
        public static void CreateKioskoReports()
        {
            try
            {
                SaveBasicReport();
                SaveBasicTicketReport();
            }
            catch (Exception ex)
            {
                string msg = string.Format("CLS_BasicReportsBAL.CreateKioskoReports: {0}", ex.Message);
                System.Console.WriteLine(msg);
                throw new Exception(msg);
            }
        }

        /// <summary>
        /// Returns the Id of the stored report, or the result of saving a new one.
        /// </summary>
        private static Int32 SaveBasicReport()
        {
            Int32 returnValue = 0;
            string script = CLS_BasicReportsDAO.GetBasicReportScript();

            CLS_ReportBAL reportBAL = new CLS_ReportBAL();
            CLS_ReportInfo reportInfo = reportBAL.GetReport("FacturasKiosko");
            
            // A null lookup result or a non-positive Id means "not stored yet". An existing report
            // is returned unchanged, so its stored SQL is not replaced by the current script.
            if (reportInfo == null || reportInfo.Id <= 0)
            {
                reportInfo = new CLS_ReportInfo();
                reportInfo.Name = "FacturasKiosko";
                reportInfo.Description = "Reporte de facturas registradas en el KioskoNet";
                reportInfo.ReportType = CLS_ReportInfo.eReportType.Basico;
                reportInfo.SQLStatement = script;

                // The FilterName values must match the @INITIALDATE and @FINALDATE parameters in
                // the script, which compares whole days at both ends of the range.
                List<CLS_ReportQuestionInfo> questionList = new List<CLS_ReportQuestionInfo>();
              
                CLS_ReportQuestionInfo initialDateQuestion =new CLS_ReportQuestionInfo();                
				initialDateQuestion.FilterName="@INITIALDATE";
				initialDateQuestion.FilterPrompt="Fecha Inicial";
				initialDateQuestion.FieldType="FECHA";
				initialDateQuestion.CompareOperator = ">=";	
				questionList.Add(initialDateQuestion);

				CLS_ReportQuestionInfo finalDateQuestion =new CLS_ReportQuestionInfo();                
				finalDateQuestion.FilterName="@FINALDATE";
				finalDateQuestion.FilterPrompt="Fecha Final";
				finalDateQuestion.FieldType="FECHA"; 
				finalDateQuestion.CompareOperator = "<=";	
				questionList.Add(finalDateQuestion);

                // If reportInfo carries a positive Id after Save, that Id is returned instead of
                // Save's own return value; otherwise Save's result is returned.
                returnValue = reportBAL.Save(reportInfo, questionList);

                if (reportInfo.Id > 0)
                    returnValue = reportInfo.Id;
            }
            else
            {
                returnValue = reportInfo.Id;
            }

            return returnValue;
        }

        /// <summary>
        /// Follows the same flow as SaveBasicReport for the report named TicketsKiosko, with the
        /// same two date questions bound to the ticket script.
        /// </summary>
        private static Int32 SaveBasicTicketReport()
        {
            Int32 returnValue = 0;
            string script = CLS_BasicReportsDAO.GettBasicReportTicketScript();

            CLS_ReportBAL reportBAL = new CLS_ReportBAL();
            CLS_ReportInfo reportInfo = reportBAL.GetReport("TicketsKiosko");
            if (reportInfo == null || reportInfo.Id <= 0)
            {
            reportInfo = new CLS_ReportInfo();
            reportInfo.Name = "TicketsKiosko";
            reportInfo.Description = "Reporte de los tickets registrados en el kiosko.";
            reportInfo.ReportType = CLS_ReportInfo.eReportType.Basico;
            reportInfo.SQLStatement = script;

            List<CLS_ReportQuestionInfo> questionList = new List<CLS_ReportQuestionInfo>();
              
            CLS_ReportQuestionInfo initialDateQuestion =new CLS_ReportQuestionInfo();                
			initialDateQuestion.FilterName="@INITIALDATE";
			initialDateQuestion.FilterPrompt="Fecha Inicial";
			initialDateQuestion.FieldType="FECHA";
			initialDateQuestion.CompareOperator = ">=";	
			questionList.Add(initialDateQuestion);

			CLS_ReportQuestionInfo finalDateQuestion =new CLS_ReportQuestionInfo();                
			finalDateQuestion.FilterName="@FINALDATE";
			finalDateQuestion.FilterPrompt="Fecha Final";
			finalDateQuestion.FieldType="FECHA"; 
			finalDateQuestion.CompareOperator = "<=";	
			questionList.Add(finalDateQuestion);

            returnValue = reportBAL.Save(reportInfo, questionList);

            if (reportInfo.Id > 0)
                returnValue = reportInfo.Id;
            }
            else
            {
                returnValue = reportInfo.Id;
            }
            return returnValue;
        }
    }
}
