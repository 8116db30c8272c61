/*
 * Maps rows of the existing ivatipo table for FreeSql and opt-in JSON, with change-checked setters
 * that raise OnPropertyChanged only when a value differs.
 */
using DORVOLIO.Models.Dto;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System;

namespace DalsaVex
{
    [JsonObject(MemberSerialization.OptIn)]
    [Table(Name = "ivatipo", DisableSyncStructure = true)]
    public class DalsaVexIvatipo : DataTableBase
    {
        private ushort iVAID = 0;
        private sbyte bloqueado = 0;
        private float iVA = 0;
        private string? nombre;
        private string? observacion;

        /// <summary>
        /// Primary key without identity, so the caller must supply IVAID on insert; as a ushort it
        /// ranges from 0 to 65535.
        /// </summary>
        [JsonProperty, Column(IsPrimary = true)]
        public ushort IVAID
        {
            get => this.iVAID; set
            {
                if (this.iVAID != value)
                {
                    this.iVAID = value;
                    this.OnPropertyChanged();
                }
            }
        }
        /// <summary>
        /// Stored as tinyint(1) yet typed sbyte, so any value from -128 to 127 passes through this
        /// setter unchecked.
        /// </summary>
        [JsonProperty, Column(DbType = "tinyint(1)")]
        public sbyte Bloqueado
        {
            get => this.bloqueado; set
            {
                if (this.bloqueado != value)
                {
                    this.bloqueado = value;
                    this.OnPropertyChanged();
                }
            }
        }
        /// <summary>
        /// float(5,2) holds five digits with two after the point, so the column tops out at 999.99
        /// and extra decimals are rounded by the database, not here.
        /// </summary>
        [JsonProperty, Column(DbType = "float(5,2)")]
        public float IVA
        {
            get => this.iVA; set
            {
                if (this.iVA != value)
                {
                    this.iVA = value;
                    this.OnPropertyChanged();
                }
            }
        }
        /// <summary>
        /// Declared NOT NULL with a 30-character limit in the mapping; the setter itself accepts
        /// null and any length.
        /// </summary>
        [JsonProperty, Column(StringLength = 30, IsNullable = false)]
        public string Nombre
        {
            get => this.nombre; set
            {
                if (!string.Equals(this.nombre, value, StringComparison.Ordinal))
                {
                    this.nombre = value;
                    this.OnPropertyChanged();
                }
            }
        }
        /// <summary>
        /// NOT NULL with no length given, so FreeSql uses its default string length for this
        /// column.
        /// </summary>
        [JsonProperty, Column(IsNullable = false)]
        public string Observacion
        {
            get => this.observacion; set
            {
                if (!string.Equals(this.observacion, value, StringComparison.Ordinal))
                {
                    this.observacion = value;
                    this.OnPropertyChanged();
                }
            }
        }
    }
}
