Namespace Accounting


End Namespace
