/*
 * Pulls product rows from an external MySQL database and turns them into ProductsImportRes records
 * for import. Each call opens its own FreeSql instance and projects the products with their
 * category name and a fixed tax. It then re-decodes the names with Latin1ToGB2312 and disposes the
 * instance.
 */
using DORVOLIO.Models;
using DORVOLIO.Models.Restaurant;
using DORVOLIO.Restaurant;
using FreeSql;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;

namespace DORVOLIO.Restaurant.Service
{
    public  static class StringExtensions
    {
        /// <summary>
        /// Each character is taken as one ISO-8859-1 byte, and the resulting bytes are decoded as
        /// GB2312, so text read as Latin-1 becomes Chinese characters again; null, empty or
        /// whitespace input yields an empty string.
        /// </summary>
        public static string Latin1ToGB2312(this string latin1String)
    => string.IsNullOrWhiteSpace(latin1String) ?
           "" :
           System.Text.Encoding.GetEncoding("gb2312")
               .GetString(System.Text.Encoding.GetEncoding("iso-8859-1").GetBytes(latin1String));
    }

    public class ExternalDatasService
    {
        public IEnumerable<ProductsImportRes> BritelixProdtctRes(string constr, string IncludeByPropertyName = null)
        {
            IFreeSql fsql = new FreeSqlBuilder()
                    .UseConnectionString(DataType.MySql, constr)
                    .UseMonitorCommand(
                        cmd => Console.WriteLine("\r\n SQL==> \r\n" + cmd.CommandText))
                    .UseNoneCommandParameter(true)
                    .Build();
            try
            {
                // Sets the session character set before the product query runs.
                fsql.Ado.ExecuteNonQuery("set names utf8");


                // ToList runs the query at once, so the list is complete before the finally block
                // disposes the instance; the include is applied only when a property name is
                // given.
                List<ProductsImportRes>  products = fsql.Select<DalsaVex.ProductsDalsaVex>()
                  .IncludeByPropertyNameIf(IncludeByPropertyName != null, IncludeByPropertyName)
                  .OrderBy(a => a.Categories.NombreES)
                  .ToList(a => new ProductsImportRes() { CategoryName = a.Categories.NombreES, Tax = 0.10f });

                products.ForEach(a =>
                {
                    // Blank names come back as empty strings after re-decoding.
                    a.ProductName2 = a.ProductName2.Latin1ToGB2312();
                    a.CategoryName = a.CategoryName.Latin1ToGB2312();

                });
                return products;
            }
            finally
            {
                fsql.Dispose();
            }
        }


    }
}
