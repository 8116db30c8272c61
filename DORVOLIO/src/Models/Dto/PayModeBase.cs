/*
 * Holds four nullable payment amounts. Each is shown in a generated grid column, right-aligned
 * with two decimals, and raises a change notification only when the stored amount actually
 * changes.
 */
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;

namespace DORVOLIO.Models.Dto;



public class PayModeBase:DataTableBase
{
    /// <summary>
    /// N2 under an en-US culture shows 1234.5 as 1,234.50.
    /// </summary>
    [BootstrapBlazor.Components.AutoGenerateColumn(FormatString ="N2",Align = BootstrapBlazor.Components.Alignment.Right)]
    [DisplayName("现金")]
    public decimal? Cash
    {
        get => _Cash;
        set
        {
            if (_Cash == value) return;
            _Cash = value;
            OnPropertyChanged();
        }
    }
    decimal? _Cash;

    [BootstrapBlazor.Components.AutoGenerateColumn(FormatString = "N2", Align = BootstrapBlazor.Components.Alignment.Right)]
    [DisplayName("刷卡")]
    public decimal? VISA
    {
        get => _VISA;
        set
        {
            if (_VISA == value) return;
            _VISA = value;
            OnPropertyChanged();
        }
    }
    decimal? _VISA;
    [BootstrapBlazor.Components.AutoGenerateColumn(FormatString = "N2", Align = BootstrapBlazor.Components.Alignment.Right)]
    [DisplayName("其他")]
    public decimal? PayOthers
    {
        get => _PayOthers;
        set
        {
            if (_PayOthers == value) return;
            _PayOthers = value;
            OnPropertyChanged();
        }
    }

    decimal? _PayOthers;

    [BootstrapBlazor.Components.AutoGenerateColumn(FormatString = "N2", Align = BootstrapBlazor.Components.Alignment.Right)]
    [DisplayName("银行转账")]
    public decimal? Bank
    {
        get => _Bank;
        set
        {
            if (_Bank == value) return;
            _Bank = value;
            OnPropertyChanged();
        }
    }

    decimal? _Bank;


    /// <summary>
    /// Starts every amount at zero rather than null. The fields begin null, so each assignment
    /// passes the equality check and raises a notification during construction, and a null seen
    /// later was assigned after construction.
    /// </summary>
    public PayModeBase() 
    {
        Cash = 0.0M;
        VISA = 0.0M;
        PayOthers = 0.0M;
        Bank= 0.0M;
    }
}
