/*
 * Plain data classes with no logic: RootTables pairs a list of Tables rows with a numeric code and
 * a message string, and each row holds customer, phone and group fields.
 */
using System;
using System.Diagnostics;
using Newtonsoft.Json;
using FreeSql.DataAnnotations;
using DORVOLIO.Models.Dto;
using System.ComponentModel;

namespace DORVOLIO.Models.Restaurant
{
    public class ResCustomersRequests 	
    {	
        public class RootTables	
        {	
            public System.Collections.Generic.List<Tables> data { get; set; }	
            public int code { get; set; }	
            public string message { get; set; }	
        }	

        public class Tables	
        {	
            public string CustomerID { get; set; }	
            public string Phone { get; set; }	
            /// <summary>
            /// Nullable, so a row can carry no group at all, which stays distinct from group 0.
            /// </summary>
            public int? CusGroup { get; set; }	
            public string CusGroupname { get; set; }	
        }	
    }
}
