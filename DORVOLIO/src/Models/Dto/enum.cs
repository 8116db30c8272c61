namespace DORVOLIO.Models.Dto
{
}
