' The control library ZENMEFEN.Controls; its classes are brought into the build by their issue.
