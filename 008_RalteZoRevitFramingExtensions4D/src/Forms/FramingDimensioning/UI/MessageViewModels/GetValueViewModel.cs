/*
 * Backs a prompt that asks for one text value and enables OK only when the entry is new and
 * acceptable. Each assignment to Value raises PropertyChanged, and the handler attached in the
 * constructor turns that into a re-query of OkCommand. Executing OK closes the view with a true
 * result through the base class.
 */
using RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.Base;
using RalteZo.Revit.Extentions.Utilities;
using RalteZo.Wpf.Extensions.Base;

using System;
using System.Linq;

namespace RalteZo.Revit.FramingExtensions4D.Forms.FramingDimensioning.UI.MessageViewModels;

public class GetValueViewModel : ViewModelBaseForDetails
{
    private string? _initialValue;
    private string? _value;

    /// <summary>
    /// Values the entry may not take; null means none are reserved. Nothing here re-queries
    /// OkCommand when this array is replaced.
    /// </summary>
    private string?[]? _reservedValues;

    public GetValueViewModel() : this("")
    {
    }

    public void SetReservedValues(string[] reservedValues)
    {
        _reservedValues = reservedValues;
    }

    public GetValueViewModel(string? initialValue)
    {
        _initialValue = initialValue;
        // Value is assigned before the handlers are attached, because the handler reads OkCommand,
        // which is still null at this point.
        Value = _initialValue;
        InitializeCommands();
        InitializeHandlers();
    }

    public string? Value
    {
        get
        {
            return _value;
        }
        set
        {
            _value = value;
            OnPropertyChanged(nameof(Value));
        }
    }

    #region ========== OkCommand ==========

    public RelayCommand OkCommand { get; private set; }

    private void ExecuteOkCommand(Object parameter)
    {
        CloseView(true);
    }

    /// <summary>
    /// With initial "A" and reserved ["B"], typing "A" or "B" disables OK, and "C" enables it if
    /// IsFileNameValid accepts it.
    /// </summary>
    private bool CanExecuteOkCommand(Object parameter)
    {
        if (_reservedValues != null)
        {
            if (_reservedValues.Contains(_value))
            {
                return false;
            }
        }

        return _initialValue != Value && _value.IsFileNameValid(false);
    }

    #endregion

    private void InitializeCommands()
    {
        OkCommand = new RelayCommand(ExecuteOkCommand, CanExecuteOkCommand);
    }

    private void InitializeHandlers()
    {
        //Hook up the OnPropertyChange method
        PropertyChanged += (s, e) =>
        {
            if (e.PropertyName == nameof(Value))
            {
                OkCommand.OnCanExecuteChanged();
            }
        };
    }
}
