// Client checks the pages attach to their buttons.
function lnkDelete_OnClick() { return confirm('Delete this menu item?'); }
function btnDelete_Click() { return confirm('Delete the checked items?'); }
function btnModify_OnClick() { return true; }
function btnCancel_OnClick() { return true; }
