/*
 * Maps three columns of the existing Config table for FreeSql, each setter raising
 * OnPropertyChanged only when the value actually changes.
 */
using DORVOLIO.Models.Dto;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System;
using System.ComponentModel;

/// <summary>
/// Without JsonObject opt-in, Newtonsoft serializes all public properties here, so [JsonProperty]
/// marks them but does not limit the output.
/// </summary>
[Table(Name = "Config", DisableSyncStructure = true)]
public class ConfigNameOnly : DataTableBase
{
    private int employeeID;
    private string? userID;
    private bool user_hide;

    [JsonProperty, Column(IsIdentity = true), DisplayName("编号")]
    public int EmployeeID
    {
        get => employeeID;
        set
        {
            if (employeeID != value)
            {
                employeeID = value;
                this.OnPropertyChanged();
            }
        }
    }
    [JsonProperty, Column(StringLength = 50), DisplayName("用户名")]
    public string? UserID
    {
        get => userID;
        set
        {
            if (!String.Equals(userID, value, StringComparison.Ordinal))
            {
                userID = value;
                this.OnPropertyChanged();
            }
        }
    }

    /// <summary>
    /// No Column attribute, so FreeSql maps this property by its name with its default type for
    /// bool.
    /// </summary>
    [JsonProperty, DisplayName("隐藏")]
    public bool User_hide
    {
        get => user_hide;
        set
        {
            if (user_hide != value)
            {
                user_hide = value;
                this.OnPropertyChanged();
            }
        }
    }
}
