/* Stand-in for the Windows shell calls that URLComboBox makes: GetComboBoxInfo from
   User32.dll and SHAutoComplete from Shlwapi.dll, which cannot be had here. It is built
   as libUser32.dll.so and libShlwapi.dll.so, the names Mono probes for those DLLs. */
#include <stdio.h>
#include <stdint.h>

typedef struct { int left, top, right, bottom; } Rect;

/* Laid out as Windows' COMBOBOXINFO, whose stateButton is a 32-bit DWORD. */
typedef struct {
	int cbSize;
	Rect rcItem;
	Rect rcButton;
	uint32_t stateButton;
	void *hwndCombo, *hwndEdit, *hwndList;
} ComboBoxInfo;

int GetComboBoxInfo(void *hwndCombo, ComboBoxInfo *info)
{
	if (info == NULL || info->cbSize != (int)sizeof(ComboBoxInfo)) return 0;
	info->hwndCombo = hwndCombo;
	info->hwndEdit = hwndCombo; /* there is no separate edit window here */
	return 1;
}

int SHAutoComplete(void *hwnd, intptr_t flags)
{
	fprintf(stderr, "SHAutoComplete: window %p, flags 0x%x\n", hwnd, (unsigned)flags);
	return 0; /* S_OK */
}
