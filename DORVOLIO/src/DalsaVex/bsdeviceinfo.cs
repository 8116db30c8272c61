/*
 * Maps a device record keyed by IP address for FreeSql and opt-in JSON; with no Name in Table,
 * FreeSql takes the table name from the class name.
 */
using DORVOLIO.Models.Dto;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System;

namespace DalsaVex
{
    [JsonObject(MemberSerialization.OptIn)]
    [Table(DisableSyncStructure = true)]
    public class bsdeviceinfo : DataTableBase
    {
        private string ipAddress;
        private string oSInfo;

        /// <summary>
        /// The address string, up to 100 characters, is the primary key, so each address can have
        /// only one row.
        /// </summary>
        [JsonProperty, Column(StringLength = 100, IsPrimary = true, IsNullable = false)]
        public string IpAddress
        {
            get => this.ipAddress; set
            {
                if (!string.Equals(this.ipAddress, value, StringComparison.Ordinal))
                {
                    this.ipAddress = value;
                    this.OnPropertyChanged();
                }
            }
        }
        [JsonProperty, Column(IsNullable = false)]
        public string OSInfo
        {
            get => this.oSInfo; set
            {
                if (!string.Equals(this.oSInfo, value, StringComparison.Ordinal))
                {
                    this.oSInfo = value;
                    this.OnPropertyChanged();
                }
            }
        }
    }
}
